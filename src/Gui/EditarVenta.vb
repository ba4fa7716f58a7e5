' Edits one sale, held in m_venta, on a form. The constructor treats an id of Integer.MinValue as
' a new sale. Load binds the combos and then either builds defaults or copies the stored sale into
' the controls. After inicializado is set, each control handler writes its edit back into m_venta.
' Child forms (lines, returns, deliveries, advances, quotes, observations, collection requests and
' client search) receive the same m_venta, and their events refresh the totals. guardar validates
' and inserts or updates the sale. imprimir marks the sale printed, then either certifies an
' electronic series or saves the sale, and finally renders a report whose parameters are read from
' m_venta and the session.
Imports DORSANIA.Dal.Pg

Namespace Gui
''' <summary>
''' The base form supplies the nuevo_registro, permitido_editar, inicializado and modificado flags
''' used throughout. Handlers check inicializado so that filling controls during Load does not write
''' partial values back into m_venta.
''' </summary>
Public Class EditarVenta
    Inherits FormEdicion

#Region "Propiedades variables"
    ''' <summary>
    ''' The sale being edited. The handlers and the child forms opened here all work on this
    ''' instance, and inicializar replaces it with a fresh unsaved sale.
    ''' </summary>
    Private m_venta As Venta
    ''' <summary>
    ''' Set by txtNit_TextChanged once the form is initialized. txtNit_Validating only calls the
    ''' validation while it is True. inicializar clears it, and so does accepting the client data
    ''' update in guardar.
    ''' </summary>
    Private nit_modificado As Boolean
    ''' <summary>
    ''' Set when the lines or returns forms report a change, and cleared after a successful save.
    ''' </summary>
    Private lineas_modificadas As Boolean
    ''' <summary>
    ''' Set when the price list or the client changes on a sale that already has detail. On a later
    ''' update, guardar reapplies the list's prices through ListaPrecios.aplicar_descuento and then
    ''' clears it.
    ''' </summary>
    Private actualizar_precios As Boolean
    ''' <summary>
    ''' The last Nit returned by Venta.validarNit. imprimir passes its tipo to certificarFEL and
    ''' validates again only when it is Nothing or SinDefinir.
    ''' </summary>
    Private nitValidado As Nit
#End Region

#Region "Propiedades forms"
    ''' <summary>
    ''' Child forms are kept in fields so an open one is reused (see se_puede_abrir) and closed with
    ''' this form. WithEvents lets the Actualizado handlers at the end refresh this form.
    ''' </summary>
    Private WithEvents f_lineas As EditarLineasVenta
    Private WithEvents f_devoluciones As EditarDevolucionesVenta
    Private WithEvents f_cliente As EditarContacto
    Private WithEvents f_entregas As EntregasVenta
    Private WithEvents f_clientes As Contactos
    Private WithEvents f_observaciones As EditarObservacionesVenta
    Private WithEvents f_solicitudes As SolicitudesCobro
    Private WithEvents f_anticipos As EditarAnticiposVenta
    Private WithEvents f_cotizaciones As EditarCotizacionesVenta
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' True once the sale exists in storage, either loaded by id or saved. Until then, ticking
    ''' chkInmediata does not enable the deliveries button.
    ''' </summary>
    Private _guardar As Boolean
    ''' <summary>
    ''' Permissions captured once in the constructor. Some checks below ask Sesion.permitidos again
    ''' instead.
    ''' </summary>
    Private _permisos As Permiso
#End Region

#Region "Enventos form"
    ''' <summary>
    ''' An id of Integer.MinValue opens a new sale, and any other id loads that sale. A fecha of
    ''' Date.MinValue is replaced by the server date, and the date is only applied to a new sale's
    ''' emission. Example: New EditarVenta(Date.MinValue) opens a new sale dated by the server,
    ''' while New EditarVenta(d, 42) loads sale 42 and ignores d.
    ''' </summary>
    Public Sub New(fecha As Date, Optional id As Integer = Integer.MinValue)

        ' This call is required by the designer.
        InitializeComponent()
        Me.Size = New Size(785, 725)

        ' Add any initialization after the InitializeComponent() call.
        _guardar = False
        _permisos = Sesion.permitidos()

        If fecha = Date.MinValue Then fecha = Servidor.fecha()
        Me.id = id

        ' A new sale is editable from the start. For a loaded sale, permitido_editar is decided
        ' later by actualizar_impresa from its printed mark.
        nuevo_registro = (id = Integer.MinValue)
        If nuevo_registro Then
            m_venta = New Venta(Integer.MinValue)
            txtEmision.Fecha = fecha
            permitido_editar = True
        Else
            m_venta = New Venta(id)
            _guardar = True
        End If
        txtEfectivo.Formato = Constantes.FMoneda
        txtTarjeta.Formato = Constantes.FMoneda
        txtCheque.Formato = Constantes.FMoneda
        txtPagoVuelto.Formato = Constantes.FMoneda
        ' Dollar fields use their own format with a $ sign and parentheses for negatives; the
        ' remaining amount fields use Constantes.FMoneda.
        txtDolares.Formato = "$#,##0.00;($#,##0.00)"
        txtVueltoDolares.Formato = "$#,##0.00;($#,##0.00)"
        txtTasa.Formato = Constantes.FMoneda
        ' The exchange rate box gets a minimum of 1.
        txtTasa.Minimo = 1

        actualizar_precios = False
        Icon = My.Resources.caja
    End Sub
    ''' <summary>
    ''' Runs on every activation, not just the first. So while a new sale has no client and the
    ''' parameters require one, the client search reopens each time the form regains focus.
    ''' </summary>
    Private Sub EditarVenta_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        Dim p As ParametroGeneral
        p = Sesion.parametros
        If nuevo_registro AndAlso p.requerir_cliente_en_ventas AndAlso Not m_venta.tiene_cliente Then
            buscar_clientes()
        End If
    End Sub
    ''' <summary>
    ''' Combos are bound before either branch because inicializar and cargarDatos assign
    ''' SelectedValue on them. inicializado is set only at the end, so change events raised while
    ''' filling controls are ignored by the handlers.
    ''' </summary>
    Private Sub EditarVenta_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarCbbs()

        If nuevo_registro Then
            Dim p As ParametroGeneral
            p = Sesion.parametros

            ' Term and user come from the general parameters and the logged-in user. cbbVence must
            ' hold the default term before inicializar reads it into m_venta.vence.
            cbbVence.SelectedValue = p.vencimiento
            cbbUsuario.SelectedValue = ConnString.usuario
            activar_lista_precios()

            inicializar()
            ' Runs after inicializar so that a default credit term clears the payment fields and
            ' disables the payment group.
            actualizarVencimiento()
        Else
            ' A loaded sale unlocks the child buttons at once. Deliveries open only when delivery
            ' is not immediate, and collection requests only for credit sales (vence above 0).
            btnLineas.Enabled = True
            btnDevoluciones.Enabled = True
            btnEntregas.Enabled = Not m_venta.entrega_inmediata
            btnSolicitudes.Enabled = m_venta.vence > 0
            btnCotizaciones.Enabled = True
            btnObservaciones.Enabled = True
            cbbUsuario.SelectedValue = m_venta.usuario
            cbbVendedores.SelectedValue = m_venta.vendedor
            activar_lista_precios()
            cargarDatos()
        End If

        ' Permission states are applied after the data is loaded so that actualizar_impresa can
        ' lock the fields of a printed sale. It runs before inicializado is set, so it works from
        ' the loaded mark.
        chkanulado.Enabled = _permisos.tareaPermitida(Tarea.Tareas.AnularVentas)
        actualizar_impresa()
        Text = m_venta.ToString(nuevo_registro)
        cbbUsuario.Enabled = _permisos.tareaPermitida(Tarea.Tareas.CajaGeneral)
        cbbBodega.Enabled = _permisos.tareaPermitida(Tarea.Tareas.SeleccionarBodegaVentas)
        cbbBodega.Enabled = _permisos.tareaPermitida(Tarea.Tareas.SeleccionarBodegaVentas)

        txtEmision.ReadOnly = Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.FechaVentas)
        txtNumero.ReadOnly = Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.NumeroVentas)
        btnCrearNueva.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DuplicarVentas)

        inicializado = True
    End Sub
    ''' <summary>
    ''' Shortcut keys mirror the buttons and act only when the matching button is enabled, so
    ''' disabling a button also disables its key. Ctrl+P prints.
    ''' </summary>
    Private Sub EditarVenta_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If btnLineas.Enabled Then ver_lineas()
            Case Keys.F2
                If btnDevoluciones.Enabled Then ver_devoluciones()
            Case Keys.F6
                If btnEntregas.Enabled Then ver_entregas()
            Case Keys.F8
                If btnObservaciones.Enabled Then ver_observaciones()
            Case Keys.F9
                If btnAnticipos.Enabled Then ver_anticipos()
            Case Keys.F10
                If btnCotizaciones.Enabled Then btnCotizaciones_Click(sender, e)
            Case Keys.F11
                If btnSolicitudes.Enabled Then ver_solicitudes()
            Case Keys.P
                If e.Control AndAlso btnImprimir.Enabled Then imprimir()
        End Select
    End Sub
    ''' <summary>
    ''' Closes every child form still open, so none stays editing a sale whose form has gone.
    ''' </summary>
    Private Sub EditarVenta_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        cerrar_si_se_puede(f_lineas)
        cerrar_si_se_puede(f_devoluciones)
        cerrar_si_se_puede(f_entregas)
        cerrar_si_se_puede(f_observaciones)
        cerrar_si_se_puede(f_clientes)
        cerrar_si_se_puede(f_cliente)
        cerrar_si_se_puede(f_solicitudes)
        cerrar_si_se_puede(f_anticipos)
        cerrar_si_se_puede(f_cotizaciones)
    End Sub
#End Region

#Region "Metodos"
    ''' <summary>
    ''' Builds a fresh unsaved sale from the parameters, the session's last choices and the current
    ''' controls. Order matters: the document type is set before the series list loads, the series
    ''' before Venta.siguiente is asked for a number, and the series reference before the warehouse
    ''' is chosen.
    ''' </summary>
    Private Sub inicializar()
        m_venta = New Venta(Integer.MinValue)

        Dim p As ParametroGeneral
        p = Sesion.parametros

        With m_venta
            .tipo_documento = p.tipodoc_ventas
            cbbDoc.SelectedValue = .tipo_documento
            .vence = cbbVence.SelectedValue
            .fecha_emision = txtEmision.Fecha
            .iva = TipoDocumento.iva(.tipo_documento)

            actualizar_serie()

            'seleccionamos la serie del usuario
            If Not Sesion.ultimaSerieVenta = 0 Then
                ' The remembered series is selected only if its id, in column 0 of a bound row, is
                ' among the series offered for this document type. Otherwise the first series
                ' chosen by actualizar_serie stays.
                For Each item As DataRowView In cbbSerie.Items
                    If CInt(item(0)) = Sesion.ultimaSerieVenta Then cbbSerie.SelectedValue = Sesion.ultimaSerieVenta
                Next
            End If
            ' Column 1 of the selected row holds the series text stored in m_venta.serie, while
            ' SelectedValue gives its id. This step needs at least one series for the document
            ' type.
            .serie = DirectCast(cbbSerie.SelectedItem, DataRowView).Item(1).ToString
            .serie_id = cbbSerie.SelectedValue


            ' The number depends on the date, document type and series, so it is requested only
            ' after all three are set.
            .numero = Venta.siguiente(.fecha_emision, .tipo_documento, .serie)
            txtNumero.Text = .numero
            .pago_efectivo = 0.0
            .pago_tarjeta = 0.0
            .pago_cheque = 0.0
            .pago_dolares = 0.0
            .proveedor_tarjeta = String.Empty
            .detalle_cheque = String.Empty
            .descuento = 0
            .impresa = False
            .usuario = ConnString.usuario
            .fecha_operacion = Servidor.fecha()
            .fecha_contable = .fecha_emision
            .entrega_inmediata = True
            .idReferenciaContacto = Integer.MinValue
            .detalle_tarjeta = String.Empty
            .concepto = String.Empty
            .vendedor = Sesion.ultimoVendedor
            cbbVendedores.SelectedValue = .vendedor
            .origen = OrigenesVentas.Mostrador
            .tasa_dolares = nz_decimal(p.tasa_dolares)

            Dim serie As SerieVenta
            serie = .ref_serie
            ' A series tied to a warehouse (bodega above 0) imposes it; otherwise the warehouse
            ' from the last save is reused. Example: a series with warehouse 3 gives bodega 3 even
            ' if the last save used 5.
            If serie.bodega > 0 Then
                .bodega = serie.bodega
            Else
                .bodega = Sesion.ultimaBodega
            End If

            cbbBodega.SelectedValue = .bodega

            Dim vend As Vendedor
            ' The seller's commission is copied into the sale at creation, and again by
            ' cbbVendedores_SelectedIndexChanged whenever the seller changes.
            vend = New Vendedor(.vendedor)
            .comision = vend.comision


            txtDetalleTarjeta.Text = .detalle_tarjeta

            chkanulado.Checked = .anulado

            .empresa = Sesion.empresa.id
            .lista_precios = Sesion.parametros.lista_precios_general
        End With

        ' When lleva_iva is True, the book is the last one Venta.ultimoLibroIVA reports for this
        ' series; otherwise it is Ninguno.
        If m_venta.lleva_iva Then
            m_venta.libro_iva = Venta.ultimoLibroIVA(m_venta.serie)
        Else
            m_venta.libro_iva = LibroIva.Tipos.Ninguno
        End If

        chkInmediata.Checked = m_venta.entrega_inmediata

        ' The payment controls are zeroed to match the zeroed payment fields set on m_venta above.
        txtEfectivo.Numero = 0
        lblVuelto.moneda = 0
        lblVueltoDolares.moneda = 0
        txtTarjeta.Numero = 0
        txtCheque.Numero = 0
        txtPagoVuelto.Numero = 0
        txtDolares.Numero = 0
        txtVueltoDolares.Numero = 0
        lblVuelto.moneda = 0
        txtTasa.Numero = m_venta.tasa_dolares
        ' The first card provider is selected and its commission copied, so a new sale starts with
        ' a provider even without a card payment.
        cbbTarjeta.SelectedIndex = 0
        m_venta.proveedor_tarjeta = cbbTarjeta.SelectedValue
        m_venta.comision_tarjeta = New ProveedorTarjeta(m_venta.proveedor_tarjeta).comision
        txtNumCheque.Clear()
        lblDescuento.moneda = 0

        nuevo_registro = True
        nit_modificado = False
    End Sub
    ''' <summary>
    ''' Copies a stored sale into the controls. It runs before inicializado is set, so none of the
    ''' change handlers write back while it fills them. The series list is reloaded for the sale's
    ''' document type before the saved series id is selected.
    ''' </summary>
    Private Sub cargarDatos()
        With m_venta
            txtNit.Text = .nit
            txtNombre.Text = .nombre
            txtDireccion.Text = .direccion
            txtTelefono.Text = .telefono
            cbbDoc.SelectedValue = m_venta.tipo_documento

            actualizar_serie()

            cbbSerie.SelectedValue = .serie_id
            txtNumero.Text = .numero
            txtEmision.Fecha = .fecha_emision

            cbbListaPrecios.SelectedValue = .lista_precios

            If .tiene_cliente Then
                Dim c As Contacto
                c = New Contacto(.idReferenciaContacto)

                Dim s As String
                s = c.nombre_completo
                If Not String.IsNullOrEmpty(s) Then
                    ' A single & in a label text marks a mnemonic, so each one is doubled to
                    ' display it literally. Example: a name "A & B" is shown with its ampersand
                    ' instead of an underlined letter.
                    s = s.Replace("&", "&&")
                    lblCliente.Text = s
                End If
            End If

            cbbVence.SelectedValue = .vence
            ' A credit sale keeps its recorded payments on screen, but the payment group stays
            ' disabled.
            If m_venta.vence > 0 Then
                grPago.Enabled = False
            End If
            txtEfectivo.Numero = .pago_efectivo
            lblVuelto.moneda(Constantes.FMoneda) = .vuelto_efectivo
            ' The received-amount box shows what the customer handed over, rebuilt as payment plus
            ' change. Example: pago_efectivo 95 with vuelto_efectivo 5 shows 100.
            txtPagoVuelto.Numero = .vuelto_efectivo + .pago_efectivo
            txtTarjeta.Numero = .pago_tarjeta
            txtCheque.Numero = .pago_cheque
            txtDolares.Numero = .pago_dolares
            lblVueltoDolares.moneda("$#,##0.00;($#,##0.00)") = .vuelto_dolares
            txtVueltoDolares.Numero = .vuelto_dolares + .pago_dolares
            txtNumCheque.Text = .detalle_cheque
            cbbTarjeta.SelectedValue = .proveedor_tarjeta
            txtDetalleTarjeta.Text = .detalle_tarjeta
            txtTasa.Numero = .tasa_dolares
            cbbBodega.SelectedValue = .bodega
            lblDescuento.moneda = .descuento

            chkImpreso.Checked = m_venta.impresa
            chkInmediata.Checked = m_venta.entrega_inmediata
            chkanulado.Checked = m_venta.anulado
            chkExportacion.Checked = .es_exportacion

            ' Totals are recomputed from the stored detail rather than taken from the loaded
            ' amounts.
            actualizar_totales()
            ' The caption set here is replaced in Load by m_venta.ToString right after this method
            ' returns.
            Text = String.Concat("Venta: ", .numero)
        End With
    End Sub
    ''' <summary>
    ''' Binds every combo to its list before any value is assigned. The series list is loaded for
    ''' whichever document type cbbDoc holds right after binding.
    ''' </summary>
    Private Sub cargarCbbs()
        Dim vence As DataView = New DataView(Vencimiento.lista)
        With cbbVence
            .DataSource = vence
            .DisplayMember = "nombre"
            .ValueMember = "dias"
        End With

        Dim providers As DataView = New DataView(ProveedorTarjeta.lista_completa)
        With cbbTarjeta
            .DataSource = providers
            .DisplayMember = "id"
            .ValueMember = "id"
        End With

        Dim usuarios As DataView = New DataView(Usuario.lista)
        With cbbUsuario
            .DataSource = usuarios
            .DisplayMember = "nombre"
            .ValueMember = "usuario"
        End With

        Dim vendedores As DataView = New DataView(Vendedor.lista)
        With cbbVendedores
            .DataSource = vendedores
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With cbbDoc
            .DataSource = TipoDocumento.lista_ventas()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With cbbSerie
            .DataSource = SerieVenta.combo(cbbDoc.SelectedValue, nuevo_registro)
            .DisplayMember = "serie"
            .ValueMember = "id"

            ' Selecting index 0 on an empty series list throws ArgumentOutOfRangeException; the
            ' catch leaves no series selected instead.
            Try
                .SelectedIndex = 0
            Catch ex As ArgumentOutOfRangeException
                .SelectedIndex = -1
            End Try
        End With

        With cbbListaPrecios
            .DataSource = ListaPrecios.lista_combobox()
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .SelectedValue = 0
        End With

        With cbbBodega
            .DataSource = Bodega.lista()
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .SelectedValue = 0
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds the totals from the stored detail with TotalVenta, in dollars when the sale is
    ''' dollarized, and refreshes every total label. Printing is enabled only for a saved sale, and
    ''' the advances rows show only when there are advance lines.
    ''' </summary>
    Private Sub actualizar_totales()
        Dim t As TotalVenta
        t = New TotalVenta(m_venta.id, m_venta.es_dolarizada)
        ' Copied back as EditarVentaOperacion does, so the next save keeps the total of the lines.
        m_venta.monto = t.detalle_total_quetzales
        m_venta.monto_dolares = t.detalle_total_dolares
        lblTotalLineas.numero = t.detalle_lineas

        lblTotalLineasDevoluciones.numero = m_venta.total_lineas_devoluciones

        lblSubtotal.moneda = t.detalle_subtotal
        lblTotal.moneda = t.detalle_total
        lblDescuento.moneda = t.detalle_descuento
        lblDevoluciones.moneda = m_venta.total_devoluciones_quetzales

        lblAnticipos.moneda = t.anticipos_total
        lblTotalLineasAnticipos.numero = t.anticipos_lineas
        lblPagar.moneda = t.a_pagar

        ' The delivery count is shown without decimals; the second section of the format gives
        ' negatives a leading minus.
        lblTotalEntregas.Text = m_venta.total_lineas_entregas.ToString("###,###,##0;-###,###,##0")

        btnImprimir.Enabled = Not nuevo_registro

        labelTotalLineasCotizaciones.numero = m_venta.total_lineas_cotizaciones

        mostrar_anticipos(t.anticipos_lineas > 0)
    End Sub
    ''' <summary>
    ''' Reloads the series for the current document type, passing nuevo_registro to
    ''' SerieVenta.combo. Selects the first series, or none when the list is empty.
    ''' </summary>
    Private Sub actualizar_serie()
        With cbbSerie
            .DataSource = SerieVenta.combo(cbbDoc.SelectedValue, nuevo_registro)
            .DisplayMember = "serie"
            .ValueMember = "id"
            .SelectedIndex = If(.Items.Count > 0, 0, -1)
        End With
    End Sub
    ''' <summary>
    ''' The advances and amount-to-pay labels share one visibility. The totals group grows from 170
    ''' to 220 pixels high to make room for them.
    ''' </summary>
    Private Sub mostrar_anticipos(mostrar As Boolean)
        lblAnticipos.Visible = mostrar
        labelAnticipos.Visible = lblAnticipos.Visible
        lblPagar.Visible = lblAnticipos.Visible
        labelPagar.Visible = lblAnticipos.Visible

        If lblAnticipos.Visible Then
            grTotales.Size = New Size(238, 220)
        Else
            grTotales.Size = New Size(238, 170)
        End If
    End Sub
    ''' <summary>
    ''' Copies the client's invoicing data only when there is a client (neither Integer.MinValue nor
    ''' 0), the sale is neither printed nor certified, and the client has a nit. A client without a
    ''' nit leaves the typed data alone. Filling the boxes also fires their TextChanged handlers,
    ''' which write the same values back and set nit_modificado.
    ''' </summary>
    Private Sub actualizar_nit_desde_cliente()
        With m_venta
            If Not .idReferenciaContacto = Integer.MinValue AndAlso _
                Not .idReferenciaContacto = 0 AndAlso Not .impresa AndAlso _
                Not .get_certificada(.ref_serie.es_electronica) Then
                Dim c As Contacto
                c = New Contacto(.idReferenciaContacto)
                If Not String.IsNullOrEmpty(c.nit) Then
                    .nit = c.nit
                    .nombre = c.nombre_factura
                    .direccion = c.direccion_factura
                    .telefono = c.telefono_factura

                    txtNit.Text = .nit
                    txtNombre.Text = .nombre
                    txtDireccion.Text = .direccion
                    txtTelefono.Text = .telefono
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Central lock for printed sales: permitido_editar becomes the opposite of impresa, and the
    ''' identity, document, term and seller fields follow it. On a printed sale, payment fields stay
    ''' editable only with ModificarPagoVentaImpresa. It runs from Load and from
    ''' chkImpreso_CheckedChanged, so ticking the mark, which imprimir also does, locks the form at
    ''' once.
    ''' </summary>
    Private Sub actualizar_impresa()
        permitido_editar = Not m_venta.impresa
        lblAvisoEdicion.Visible = Not permitido_editar
        chkImpreso.Visible = _permisos.tareaPermitida(Tarea.Tareas.MarcarVentasImpresas)
        chkImpreso.Enabled = _permisos.tareaPermitida(Tarea.Tareas.MarcarVentasImpresas)

        cbbUsuario.Enabled = _permisos.tareaPermitida(Tarea.Tareas.CajaGeneral)
        lblUsuario.Enabled = cbbUsuario.Enabled

        txtNit.Enabled = permitido_editar
        txtNombre.Enabled = permitido_editar
        txtDireccion.Enabled = permitido_editar
        txtTelefono.Enabled = permitido_editar
        btnBuscar.Enabled = permitido_editar
        cbbDoc.Enabled = permitido_editar
        txtNumero.Enabled = permitido_editar
        txtEmision.Enabled = permitido_editar

        'PlazoVentas
        cbbVence.Enabled = permitido_editar
        ' The term combo needs both an editable sale and the PlazoVentas permission; the
        ' permission is checked only when the first condition left the combo enabled.
        If cbbVence.Enabled Then cbbVence.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.PlazoVentas)

        cbbVendedores.Enabled = permitido_editar
        cbbBodega.Enabled = _permisos.tareaPermitida(Tarea.Tareas.SeleccionarBodegaVentas)
        chkExportacion.Enabled = permitido_editar

        chkanulado.Enabled = _permisos.tareaPermitida(Tarea.Tareas.AnularVentas)

        Dim pago As Boolean
        pago = True
        If m_venta.impresa Then
            pago = _permisos.tareaPermitida(Tarea.Tareas.ModificarPagoVentaImpresa)
        End If

        txtEfectivo.Enabled = pago
        txtPagoVuelto.Enabled = pago
        txtCheque.Enabled = pago
        txtNumCheque.Enabled = pago
        txtTarjeta.Enabled = pago
        cbbTarjeta.Enabled = pago
        txtDetalleTarjeta.Enabled = pago
        txtDolares.Enabled = pago
        txtVueltoDolares.Enabled = pago
        txtTasa.Enabled = pago

        btnSolicitudes.Enabled = m_venta.vence > 0
        btnEntregas.Enabled = Not m_venta.entrega_inmediata
        chkInmediata.Enabled = permitido_editar

        ' For a new sale, the advances button stays as it was until guardar enables it after the
        ' first save.
        If Not nuevo_registro Then btnAnticipos.Enabled = True

        btnObservaciones.Enabled = True

        btnEditar.Enabled = True

        ' Duplicating here needs a non-electronic sale and the DuplicarVentas permission.
        btnCrearNueva.Enabled = Not m_venta.es_electronica
        If btnCrearNueva.Enabled Then btnCrearNueva.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DuplicarVentas)
    End Sub
    ''' <summary>
    ''' A credit term (vence above 0) clears the cash, card and cheque payments in both the controls
    ''' and m_venta, resets the provider to the first one with zero commission, and disables the
    ''' payment group. A cash term just re-enables the group. Example: switching to 30 days after
    ''' typing 100 in cash leaves pago_efectivo at 0. Dollar payments are not touched here.
    ''' </summary>
    Private Sub actualizarVencimiento()
        If m_venta.vence > 0 Then
            grPago.Enabled = False
            txtEfectivo.Clear()
            m_venta.pago_efectivo = 0
            txtTarjeta.Clear()
            m_venta.pago_tarjeta = 0
            txtCheque.Clear()
            m_venta.pago_cheque = 0
            cbbTarjeta.SelectedIndex = 0
            m_venta.proveedor_tarjeta = cbbTarjeta.SelectedValue
            m_venta.comision_tarjeta = 0.0
            txtNumCheque.Clear()
            m_venta.detalle_cheque = String.Empty
        Else
            grPago.Enabled = True
        End If

        btnSolicitudes.Enabled = m_venta.vence > 0
    End Sub
    ''' <summary>
    ''' Each ver_ method reuses an open child form or creates one bound to this same m_venta, then
    ''' shows and focuses it. Passing permitido_editar makes the child read-only for a printed sale.
    ''' </summary>
    Private Sub ver_anticipos()
        If Not se_puede_abrir(f_anticipos) Then
            f_anticipos = New EditarAnticiposVenta(m_venta, permitido_editar)
        End If
        f_anticipos.Show()
        f_anticipos.Focus()
    End Sub
    Private Sub ver_devoluciones()
        If Not se_puede_abrir(f_devoluciones) Then
            f_devoluciones = New EditarDevolucionesVenta(m_venta, permitido_editar)
        End If
        f_devoluciones.Show()
        f_devoluciones.Focus()
    End Sub
    Private Sub ver_entregas()
        If Not se_puede_abrir(f_entregas) Then
            f_entregas = New EntregasVenta(m_venta)
        End If
        f_entregas.Show()
        f_entregas.Focus()
    End Sub
    ''' <summary>
    ''' Quotes require a client on the sale, so without one this only warns. The quotes form is
    ''' created with True as its second argument, unlike the other child forms, which get
    ''' permitido_editar.
    ''' </summary>
    Private Sub ver_cotizaciones()
        If Not m_venta.tiene_cliente Then
            MessageBox.Show("Para ver cotizaciones debe haber un cliente asociado a la venta.", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        If Not se_puede_abrir(f_cotizaciones) Then
            f_cotizaciones = New EditarCotizacionesVenta(m_venta, True)
        End If
        f_cotizaciones.Show()
        f_cotizaciones.Focus()
    End Sub
    Private Sub ver_solicitudes()
        If Not se_puede_abrir(f_solicitudes) Then
            f_solicitudes = New SolicitudesCobro(m_venta)
        End If
        f_solicitudes.Show()
        f_solicitudes.Focus()
    End Sub
    Private Sub ver_observaciones()
        If Not se_puede_abrir(f_observaciones) Then
            ' The observations form receives the concepto text. Its edits come back only through
            ' observacionesActualizadas.
            f_observaciones = New EditarObservacionesVenta(m_venta.concepto, permitido_editar)
        End If
        f_observaciones.Show()
        f_observaciones.Focus()
    End Sub
    ''' <summary>
    ''' The search form is owned by this form so it stays above it. The chosen client arrives
    ''' through the actualiza handler.
    ''' </summary>
    Private Sub buscar_clientes()
        If Not se_puede_abrir(f_clientes) Then
            f_clientes = New Contactos(True, Contactos.tipoContacto.Clientes)
        End If
        f_clientes.Owner = Me
        f_clientes.Show()
        f_clientes.Focus()
    End Sub
    ''' <summary>
    ''' Picks the client's price list, falling back to the general list when there is no client or
    ''' the client's list is 0. The combo stays disabled for a printed sale or without
    ''' ListaPreciosVenta, and a printed sale's selection is left untouched. Once inicializado is
    ''' set, changing the selection can raise actualizar_precios through its handler.
    ''' </summary>
    Private Sub activar_lista_precios()
        cbbListaPrecios.Enabled = False
        If Not m_venta.impresa Then
            Dim lista As Integer
            lista = 0
            If m_venta.tiene_cliente Then
                lista = m_venta.ref_cliente.lista_precios
            End If
            If lista = 0 Then lista = Sesion.parametros.lista_precios_general

            If Sesion.permitidos.tareaPermitida(Tarea.Tareas.ListaPreciosVenta) Then
                cbbListaPrecios.Enabled = permitido_editar
            End If
            cbbListaPrecios.SelectedValue = lista
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the sale may be stored. Checks run in order and stop at the first
    ''' failure, which shows a message and usually focuses the field. Credit sales and non-immediate
    ''' deliveries both need a client, tested as idReferenciaContacto not being Integer.MinValue. A
    ''' voided sale skips the client-required parameter.
    ''' </summary>
    Private Function comprobar_datos() As Boolean
        Dim result As Boolean
        result = False

        If String.IsNullOrEmpty(m_venta.nit) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nit"), _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNit.Focus()
        ElseIf String.IsNullOrEmpty(m_venta.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), _
                           Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
        ElseIf String.IsNullOrEmpty(m_venta.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
        ElseIf m_venta.fecha_emision = Date.MinValue Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), _
                             Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
        ElseIf m_venta.vence > 0 And m_venta.idReferenciaContacto = Integer.MinValue Then
            MessageBox.Show("Por favor seleccione un cliente, las ventas al crédito " + _
                            "deben pertenecer a alguno.", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnBuscar.Focus()
        ElseIf Not chkInmediata.Checked And m_venta.idReferenciaContacto = Integer.MinValue Then
            MessageBox.Show("Entregas no inmediatas requieren un cliente.", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        ElseIf m_venta.anulado AndAlso Venta.tiene_lineas_recibo(m_venta.id) Then
            MessageBox.Show("No se puede anular una venta con recibos asociados.", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            chkanulado.Focus()
        ElseIf m_venta.entrega_inmediata AndAlso Venta.tiene_entregas(m_venta.id) Then
            MessageBox.Show("La venta no puede tener marcado Entrega Inmediata porque tiene entregas asociadas.", _
                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            chkInmediata.Focus()
        ElseIf m_venta.anulado Then
            result = True
        Else
            ' The client requirement is read from a new ParametroGeneral here instead of
            ' Sesion.parametros.
            Dim p As New ParametroGeneral
            If p.requerir_cliente_en_ventas And Not m_venta.tiene_cliente Then
                MessageBox.Show("Se requiere un cliente para continuar.", _
                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                btnBuscar.Focus()
            Else
                result = True
            End If
        End If

        Return result
    End Function
    ''' <summary>
    ''' Validates, recalculates iva, aligns the accounting date with the emission date, and takes
    ''' the establishment and fiscal address from the series or the company. Then it inserts a new
    ''' sale or updates an existing one; only updates reapply the price list. Each caught exception
    ''' shows its message and returns before the post-save steps, so nuevo_registro and the buttons
    ''' stay as they were.
    ''' </summary>
    Protected Overrides Sub guardar()
        If Not comprobar_datos() Then Exit Sub
        m_venta.calcularIva()
        m_venta.fecha_contable = m_venta.fecha_emision

        Dim serie As SerieVenta

        serie = m_venta.ref_serie

        ' A series with establecimiento above 0, or with a nonempty direccion_fiscal, overrides
        ' the company values. imprimir repeats the same choice before certifying or saving.
        If serie.establecimiento > 0 Then
            m_venta.establecimiento = serie.establecimiento
        Else
            m_venta.establecimiento = Sesion.empresa.establecimiento
        End If

        If Not String.IsNullOrEmpty(serie.direccion_fiscal) Then
            m_venta.direccion_fiscal = serie.direccion_fiscal
        Else
            m_venta.direccion_fiscal = Sesion.empresa.direccion_fiscal
        End If

        Try
            Cursor = Cursors.WaitCursor
            If nuevo_registro Then
                m_venta.insert(False)
            Else
                m_venta.update(False)

                ' Prices are reapplied only when price lists exist, the sale has lines or returns,
                ' and a list or client change set actualizar_precios. The flag is then cleared so
                ' the next save does not repeat it.
                If ListaPrecios.lista.Rows.Count > 0 Then
                    If (m_venta.total_lineas() > 0 Or m_venta.total_lineas_devoluciones > 0) And actualizar_precios Then
                        MessageBox.Show("Se actualizarán los precios según el cambio de lista de precios.", _
                                        Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        ListaPrecios.aplicar_descuento(m_venta)
                        actualizar_precios = False
                    End If
                End If
            End If

            'Desea actualizar datos del cliente
            If m_venta.idReferenciaContacto > Integer.MinValue Then
                Dim c As Contacto
                c = New Contacto(m_venta.idReferenciaContacto)
                If c.datos_cobro_actualizados(txtNit.Text, txtNombre.Text, txtDireccion.Text, txtTelefono.Text) Then
                    If (MessageBox.Show("Desea actualizar los datos de cobro del cliente según los de la venta?", _
                                        Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                        MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
                        nit_modificado = False
                        c.nit = txtNit.Text
                        c.nombre_factura = txtNombre.Text
                        c.direccion_factura = txtDireccion.Text
                        c.telefono_factura = txtTelefono.Text
                        c.update()
                    End If
                End If
            End If

            ' The warehouse, seller and series just used are kept in the session and become the
            ' defaults of the next new sale in inicializar.
            Sesion.ultimaBodega = cbbBodega.SelectedValue
            Sesion.ultimoVendedor = cbbVendedores.SelectedValue
            Sesion.ultimaSerieVenta = cbbSerie.SelectedValue
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Catch ex As VentaFelException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("Este número ya existe, por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            txtNumero.SelectAll()
            Exit Sub
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        Finally
            Cursor = Cursors.Default()
        End Try

        ' Runs only after a successful save. It notifies the parent with the id, refreshes totals
        ' from storage and, on the first save, unlocks the child buttons, stops treating the form
        ' as new and opens the lines unless the sale is voided.
        OnActualizado(m_venta.id)
        lineas_modificadas = False
        reset(btnLineas)
        _guardar = True

        actualizar_totales()

        If nuevo_registro Then
            btnDevoluciones.Enabled = True
            btnCotizaciones.Enabled = True
            btnAnticipos.Enabled = True
            btnEntregas.Enabled = Not m_venta.entrega_inmediata
            btnSolicitudes.Enabled = m_venta.vence > 0
            btnCrearNueva.Enabled = True

            nuevo_registro = False
            Text = m_venta.ToString(nuevo_registro)


            If Not m_venta.anulado Then ver_lineas()
        End If
    End Sub
    ''' <summary>
    ''' The lines form is editable only while the sale is neither printed nor certified. The wait
    ''' cursor covers its construction.
    ''' </summary>
    Private Sub ver_lineas()
        Cursor = Cursors.WaitCursor
        If Not se_puede_abrir(f_lineas) Then
            f_lineas = New EditarLineasVenta(m_venta, Not m_venta.impresa AndAlso Not m_venta.get_certificada(m_venta.es_electronica))
        End If
        Cursor = Cursors.Default()
        f_lineas.Show()
        f_lineas.Focus()
    End Sub
#End Region

#Region "Eventos controles"
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        imprimir()
    End Sub
    Private Sub btnObservaciones_Click(sender As Object, e As EventArgs) Handles btnObservaciones.Click
        ver_observaciones()
    End Sub
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If Not m_venta.idReferenciaContacto = Integer.MinValue Then
            If Not se_puede_abrir(f_cliente) Then
                f_cliente = New EditarContacto(m_venta.idReferenciaContacto, "")
            End If
            f_cliente.Show()
            f_cliente.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Each change marks the nit as modified so that leaving the box runs the validation.
    ''' </summary>
    Private Sub txtNit_TextChanged(sender As Object, e As EventArgs) Handles txtNit.TextChanged
        If inicializado Then
            m_venta.nit = txtNit.Text
            nit_modificado = True
        End If
    End Sub
    ''' <summary>
    ''' On leaving a changed, nonblank nit, the name returned by Venta.validarNit replaces
    ''' txtNombre, and an empty address becomes CIUDAD. Focus moves to the number when a name came
    ''' back, else to the name. A VentaFelException shows its message and reselects the nit without
    ''' cancelling the event. nit_modificado stays True, so leaving again validates again.
    ''' </summary>
    Private Sub txtNit_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtNit.Validating
        If nit_modificado AndAlso Not String.IsNullOrEmpty(txtNit.Text.Trim) Then
            Try
                Dim n As Nit
                n = Venta.validarNit(txtNit.Text.Trim, m_venta.es_exportacion)
                txtNombre.Text = n.nombre
                If String.IsNullOrEmpty(txtDireccion.Text) Then
                    txtDireccion.Text = "CIUDAD"
                End If

                nit_modificado = True
                nitValidado = n
                If String.IsNullOrEmpty(txtNombre.Text) Then
                    txtNombre.Focus()
                Else
                    txtNumero.Focus()
                    txtNumero.SelectAll()
                End If

            Catch ex As VentaFelException
                MessageBox.Show(ex.Message,
                                My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNit.Focus()
                txtNit.SelectAll()
            End Try
        End If
    End Sub
    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If inicializado Then m_venta.nombre = txtNombre.Text
    End Sub
    Private Sub txtDireccion_TextChanged(sender As Object, e As EventArgs) Handles txtDireccion.TextChanged
        If inicializado Then m_venta.direccion = txtDireccion.Text
    End Sub
    Private Sub txtTelefono_TextChanged(sender As Object, e As EventArgs) Handles txtTelefono.TextChanged
        If inicializado Then m_venta.telefono = txtTelefono.Text
    End Sub
    ''' <summary>
    ''' The caption follows the number as it is typed.
    ''' </summary>
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_venta.numero = txtNumero.Text
            Text = m_venta.ToString(nuevo_registro)
        End If
    End Sub
    ''' <summary>
    ''' Handled on Validated rather than on each change, so both dates change when the field is
    ''' left. The accounting date follows the emission date.
    ''' </summary>
    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If inicializado Then
            m_venta.fecha_emision = txtEmision.Fecha
            m_venta.fecha_contable = m_venta.fecha_emision
        End If
    End Sub
    Private Sub cbbVence_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbVence.SelectedIndexChanged
        If inicializado Then
            m_venta.vence = cbbVence.SelectedValue
            actualizarVencimiento()
        End If
    End Sub
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
    Private Sub BtnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub
    Private Sub BtnDevoluciones_Click(sender As Object, e As EventArgs) Handles btnDevoluciones.Click
        ver_devoluciones()
    End Sub
    ''' <summary>
    ''' The cash payment and the received amount both feed m_venta.get_vuelto. Its result is stored
    ''' and shown, and cargarDatos later rebuilds the received box as change plus payment.
    ''' </summary>
    Private Sub txtEfectivo_Validated(sender As Object, e As EventArgs) Handles txtEfectivo.Validated
        If inicializado Then
            m_venta.pago_efectivo = txtEfectivo.Numero
            m_venta.vuelto_efectivo = m_venta.get_vuelto(txtPagoVuelto.Numero, m_venta.pago_efectivo)
            lblVuelto.moneda = m_venta.vuelto_efectivo
        End If
    End Sub
    Private Sub txtTarjeta_Validated(sender As Object, e As EventArgs) Handles txtTarjeta.Validated
        If inicializado Then m_venta.pago_tarjeta = txtTarjeta.Numero
    End Sub
    Private Sub txtCheque_Validated(sender As Object, e As EventArgs) Handles txtCheque.Validated
        If inicializado Then m_venta.pago_cheque = txtCheque.Numero
    End Sub
    ''' <summary>
    ''' Dollar change follows the same pattern, using the dollar boxes.
    ''' </summary>
    Private Sub txtDolares_Validated(sender As Object, e As EventArgs) Handles txtDolares.Validated
        If inicializado Then
            m_venta.pago_dolares = txtDolares.Numero
            m_venta.vuelto_dolares = m_venta.get_vuelto(txtVueltoDolares.Numero, m_venta.pago_dolares)
            lblVueltoDolares.moneda = m_venta.vuelto_dolares
        End If
    End Sub
    ''' <summary>
    ''' Picking another provider copies its commission into the sale.
    ''' </summary>
    Private Sub cbbTarjeta_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTarjeta.SelectedIndexChanged
        If inicializado Then
            m_venta.proveedor_tarjeta = cbbTarjeta.SelectedValue
            Dim proveedor As ProveedorTarjeta
            proveedor = New ProveedorTarjeta(m_venta.proveedor_tarjeta)
            m_venta.comision_tarjeta = proveedor.comision
        End If
    End Sub
    Private Sub txtNumCheque_Validated(sender As Object, e As EventArgs) Handles txtNumCheque.Validated
        If inicializado Then m_venta.detalle_cheque = txtNumCheque.Text
    End Sub
    ''' <summary>
    ''' Editing the received amount recomputes change against the payment already stored, so the two
    ''' boxes can be filled in either order.
    ''' </summary>
    Private Sub txtPagoVuelto_Validated(sender As Object, e As EventArgs) Handles txtPagoVuelto.Validated
        If inicializado Then
            m_venta.vuelto_efectivo = m_venta.get_vuelto(txtPagoVuelto.Numero, m_venta.pago_efectivo)
            lblVuelto.moneda = m_venta.vuelto_efectivo
        End If
    End Sub
    Private Sub txtVueltoDolares_Validated(sender As Object, e As EventArgs) Handles txtVueltoDolares.Validated
        If inicializado Then
            m_venta.vuelto_dolares = m_venta.get_vuelto(txtVueltoDolares.Numero, m_venta.pago_dolares)
            lblVueltoDolares.moneda = m_venta.vuelto_dolares
        End If
    End Sub
    ''' <summary>
    ''' The rate change explicitly marks the form modified, which imprimir checks before asking to
    ''' save.
    ''' </summary>
    Private Sub txtTasa_Validated(sender As Object, e As EventArgs) Handles txtTasa.Validated
        If inicializado Then
            m_venta.tasa_dolares = txtTasa.Numero
            Me.modificado = True
        End If
    End Sub
    ''' <summary>
    ''' Each payment button fills its box with what m_venta.manejar_pagos returns for that method
    ''' and selects it. m_venta takes the amount only when the box is validated.
    ''' </summary>
    Private Sub btnEfectivo_Click(sender As Object, e As EventArgs) Handles btnEfectivo.Click
        txtEfectivo.Numero = m_venta.manejar_pagos(Pago.Efectivo)
        txtEfectivo.Focus()
        txtEfectivo.SelectAll()
    End Sub
    Private Sub btnTarjeta_Click(sender As Object, e As EventArgs) Handles btnTarjeta.Click
        txtTarjeta.Numero = m_venta.manejar_pagos(Pago.Tarjeta)
        txtTarjeta.Focus()
        txtTarjeta.SelectAll()
    End Sub
    Private Sub btnCheque_Click(sender As Object, e As EventArgs) Handles btnCheque.Click
        txtCheque.Numero = m_venta.manejar_pagos(Pago.Cheque)
        txtCheque.Focus()
        txtCheque.SelectAll()
    End Sub
    Private Sub btnDolares_Click(sender As Object, e As EventArgs) Handles btnDolares.Click
        txtDolares.Numero = m_venta.manejar_pagos(Pago.Dolares)
        txtDolares.Focus()
        txtDolares.SelectAll()
    End Sub
    Private Sub lblPago_Click(sender As Object, e As EventArgs) Handles lblPago.Click
        txtPagoVuelto.Focus()
        txtPagoVuelto.SelectAll()
    End Sub
    Private Sub btnEntregas_Click(sender As Object, e As EventArgs) Handles btnEntregas.Click
        ver_entregas()
    End Sub
    ''' <summary>
    ''' The deliveries button follows the check only once the sale exists (_guardar).
    ''' comprobar_datos separately rejects immediate delivery when deliveries already exist.
    ''' </summary>
    Private Sub chkInmediata_CheckedChanged(sender As Object, e As EventArgs) Handles chkInmediata.CheckedChanged
        If inicializado Then
            m_venta.entrega_inmediata = chkInmediata.Checked
            If _guardar Then btnEntregas.Enabled = Not m_venta.entrega_inmediata
        End If
    End Sub
    ''' <summary>
    ''' iva is recalculated at once because the exportation mark feeds calcularIva.
    ''' cbbDoc_SelectedIndexChanged also zeroes iva for exportation sales.
    ''' </summary>
    Private Sub chkExportacion_CheckedChanged(sender As Object, e As EventArgs) Handles chkExportacion.CheckedChanged
        If inicializado Then
            m_venta.es_exportacion = chkExportacion.Checked
            m_venta.calcularIva()
        End If
    End Sub
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        buscar_clientes()
    End Sub
    Private Sub btnSolicitudes_Click(sender As Object, e As EventArgs) Handles btnSolicitudes.Click
        ver_solicitudes()
    End Sub
    Private Sub btnCotizaciones_Click(sender As Object, e As EventArgs) Handles btnCotizaciones.Click
        ver_cotizaciones()
    End Sub
    ''' <summary>
    ''' Also raised when imprimir ticks the box, so the form is locked before certification or
    ''' saving.
    ''' </summary>
    Private Sub chkImpreso_CheckedChanged(sender As Object, e As EventArgs) Handles chkImpreso.CheckedChanged
        If inicializado Then
            m_venta.impresa = chkImpreso.Checked
            actualizar_impresa()
        End If
    End Sub
    Private Sub txtDetalleTarjeta_Validated(sender As Object, e As EventArgs) Handles txtDetalleTarjeta.Validated
        If inicializado Then m_venta.detalle_tarjeta = txtDetalleTarjeta.Text
    End Sub
    Private Sub cbbUsuario_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbUsuario.SelectedIndexChanged
        If inicializado Then m_venta.usuario = cbbUsuario.SelectedValue
    End Sub
    Private Sub chkAnulado_CheckedChanged(sender As Object, e As EventArgs) Handles chkanulado.CheckedChanged
        If inicializado Then m_venta.anulado = chkanulado.Checked
    End Sub
    Private Sub cbbVendedores_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbVendedores.SelectedIndexChanged
        If inicializado Then
            m_venta.vendedor = cbbVendedores.SelectedValue
            Dim vend As Vendedor
            vend = New Vendedor(m_venta.vendedor)
            m_venta.comision = vend.comision

        End If
    End Sub
    ''' <summary>
    ''' Changing the document type reloads its series with nothing selected and recomputes the
    ''' number with the series still held in m_venta. It then resets iva, to zero for exportation.
    ''' Clearing the selection can raise cbbSerie_SelectedIndexChanged, which picks the first series
    ''' and recalculates the number and book again.
    ''' </summary>
    Private Sub cbbDoc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbDoc.SelectedIndexChanged
        If inicializado Then
            m_venta.tipo_documento = cbbDoc.SelectedValue
            With cbbSerie
                .DataSource = SerieVenta.combo(cbbDoc.SelectedValue, nuevo_registro)
                .DisplayMember = "serie"
                .ValueMember = "id"
                .SelectedIndex = -1

                m_venta.numero = Venta.siguiente(m_venta.fecha_emision, m_venta.tipo_documento, m_venta.serie)
                txtNumero.Text = m_venta.numero
                m_venta.iva = TipoDocumento.iva(m_venta.tipo_documento)
                If m_venta.es_exportacion Then m_venta.iva = 0.0
            End With
        End If
    End Sub
    ''' <summary>
    ''' An empty selection is forced to the first series before reading it. The number and the iva
    ''' book are then recalculated for the series now chosen.
    ''' </summary>
    Private Sub cbbSerie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSerie.SelectedIndexChanged
        If inicializado Then
            If cbbSerie.SelectedIndex = -1 Then cbbSerie.SelectedIndex = 0
            m_venta.serie = DirectCast(cbbSerie.SelectedItem, DataRowView).Item(1).ToString
            m_venta.serie_id = cbbSerie.SelectedValue

            m_venta.numero = Venta.siguiente(m_venta.fecha_emision, m_venta.tipo_documento, m_venta.serie)
            m_venta.libro_iva = Venta.ultimoLibroIVA(m_venta.serie)
            txtNumero.Text = m_venta.numero

            Dim serie As SerieVenta
            serie = m_venta.ref_serie

            ' A series warehouse greater than 0 is pushed into the combo, which then updates
            ' m_venta.bodega through its own handler. Otherwise the chosen warehouse stays.
            If serie.bodega > 0 Then cbbBodega.SelectedValue = serie.bodega
        End If
    End Sub
    Private Sub btnAnticipos_Click(sender As Object, e As EventArgs) Handles btnAnticipos.Click
        ver_anticipos()
    End Sub
    ''' <summary>
    ''' crear_siguiente is called on this sale and its result is not used, so the parent is notified
    ''' with Nothing. Any failure only shows its message.
    ''' </summary>
    Private Sub btnCrearNueva_Click(sender As Object, e As EventArgs) Handles btnCrearNueva.Click
        Try
            m_venta.crear_siguiente(True)
            OnActualizado(Nothing)
            MessageBox.Show("La siguiente venta fue creada con éxito.", Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, _
                           MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Only a sale with lines or returns raises the price-update flag, and only when the new list
    ''' differs from the stored one; the stored list is then replaced. Example: a sale with lines
    ''' moving from list 2 to list 3 sets the flag, and the next guardar reapplies prices.
    ''' </summary>
    Private Sub cbbListaPrecios_SelectedValueChanged(sender As Object, e As EventArgs) Handles cbbListaPrecios.SelectedValueChanged
        If inicializado Then
            If m_venta.total_lineas > 0 OrElse m_venta.total_devoluciones > 0 Then
                actualizar_precios = Not CInt(cbbListaPrecios.SelectedValue) = m_venta.lista_precios
            End If
            m_venta.lista_precios = cbbListaPrecios.SelectedValue
        End If
    End Sub
    Private Sub cbbBodega_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbBodega.SelectedIndexChanged
        If inicializado Then m_venta.bodega = cbbBodega.SelectedValue
    End Sub
    ''' <summary>
    ''' Removing the client resets the price list through activar_lista_precios and marks the form
    ''' modified. The typed nit and name are kept.
    ''' </summary>
    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        m_venta.idReferenciaContacto = Integer.MinValue
        lblCliente.Text = String.Empty
        activar_lista_precios()
        modificado = True
    End Sub
#End Region

#Region "Eventos forms"
    ''' <summary>
    ''' Line or return changes refresh the totals, recompute the change label from the boxes, and
    ''' notify the parent with the sale id.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado, f_devoluciones.Actualizado
        actualizar_totales()
        lblVuelto.moneda = m_venta.get_vuelto(txtPagoVuelto.Numero, m_venta.pago_efectivo)
        lineas_modificadas = True
        OnActualizado(m_venta.id)
    End Sub
    ''' <summary>
    ''' Deliveries only affect the delivered-lines count, so only the totals are refreshed.
    ''' </summary>
    Private Sub actualizar_entregas() Handles f_entregas.Actualizado
        actualizar_totales()
    End Sub
    ''' <summary>
    ''' Receives the id of the client chosen or edited. actualizar_precios becomes True only when
    ''' the sale already had a different client and is not printed. For an unprinted sale, the
    ''' client's seller is pushed into the combo, whose handler copies its commission. Then the
    ''' invoicing data and the price list follow the client.
    ''' </summary>
    Private Sub actualiza(ByVal id As Object) Handles f_cliente.Actualizado, f_clientes.Actualizado
        Dim c As Contacto
        c = New Contacto(id)
        actualizar_precios = m_venta.tiene_cliente And Not m_venta.idReferenciaContacto = c.id And Not m_venta.impresa
        m_venta.idReferenciaContacto = c.id
        If Not IsNothing(c) Then
            Dim s As String
            s = c.nombre_completo
            If Not String.IsNullOrEmpty(s) Then
                s = s.Replace("&", "&&")
                lblCliente.Text = s
            End If

            If Not m_venta.impresa Then
                cbbVendedores.SelectedValue = c.vendedor
            End If
        End If

        actualizar_nit_desde_cliente()
        activar_lista_precios()
        modificado = True
    End Sub
    Private Sub anticipos_actualizados() Handles f_anticipos.actualizado
        actualizar_totales()
    End Sub
    ''' <summary>
    ''' For each quote id, its lines are inserted into this sale and the totals refreshed, unless
    ''' the sale is already certified; then only the association remains and the user is told. The
    ''' parent is notified with Nothing in both cases.
    ''' </summary>
    Private Sub cotizaciones_actualizadas(lista As List(Of Integer)) Handles f_cotizaciones.actualizado
        If m_venta.get_certificada(m_venta.ref_serie.es_electronica) Then
            MessageBox.Show("Se asoció la cotización, pero no se copió el detalle de la cotización al detalle " & _
                            "de la venta, porque ya fue certificada.", My.Application.Info.Title, MessageBoxButtons.OK, _
                            MessageBoxIcon.Information)
        Else
            For Each c As Integer In lista
                Dim v As Cotizacion = New Cotizacion(c)

                v.insertar_lineas_venta(m_venta.id)
            Next

            actualizar_totales()
        End If

        OnActualizado(Nothing)
    End Sub
    ''' <summary>
    ''' Removing quotes changes the detail, so totals are refreshed and the parent notified.
    ''' </summary>
    Private Sub cotizaciones_eliminadas(lista As List(Of Integer)) Handles f_cotizaciones.eliminado
        actualizar_totales()
        OnActualizado(m_venta.id)
    End Sub
    ''' <summary>
    ''' The new observation text goes into concepto and enables saving; it reaches storage only
    ''' through guardar.
    ''' </summary>
    Private Sub observacionesActualizadas(nueva As String) Handles f_observaciones.Actualizado
        m_venta.concepto = nueva
        btnGuardar.Enabled = True
    End Sub
#End Region

#Region "Impresion"
    ''' <summary>
    ''' ImpresionFactura renders the document, and DetalleFactura is passed only to the
    ''' non-electronic template.
    ''' </summary>
    Private WithEvents ImpresionFactura As New PerpetuumSoft.Reporting.Components.InlineReportSlot
    Private WithEvents DetalleFactura As New PerpetuumSoft.Reporting.Components.InlineReportSlot

    ''' <summary>
    ''' A sale without lines cannot print, nor an unprinted one without projects where they are
    ''' required, as its save would be refused after certifying. On a cash sale whose payments
    ''' differ from the total, the user must confirm. Unsaved edits need a second confirmation
    ''' before continuing.
    ''' </summary>
    Private Sub imprimir()
        If m_venta.total_lineas() = 0 Then
            MessageBox.Show("No puede imprimir una venta sin detalle.", Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If Not m_venta.impresa And Sesion.parametros.requerir_proyecto_en_ventas And m_venta.cantidad_lineas_proyectos = 0 Then
            MessageBox.Show("No ha asociado proyectos a la venta. Antes de imprimir debe asociar al menos uno.", _
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' With OrElse short-circuiting, the payment question is asked only for an unprinted cash
        ' sale (vence 0) whose diferencia_pago is True; answering No stops. The save prompt
        ' appears only when modificado is set, and Cancel stops.
        If m_venta.impresa OrElse Not (m_venta.vence = 0 And m_venta.diferencia_pago) OrElse _
            DialogResult.No <> MessageBox.Show("El total de pagos no es igual al total de la venta" + _
                                             ", ¿desea continuar?", Application.ProductName, _
                                             MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            If Not modificado OrElse DialogResult.Cancel <> MessageBox.Show("Antes de imprimir se guardarán " & _
                                                                           "los cambios, ¿desea continuar?", _
                                                                           Application.ProductName, MessageBoxButtons.OKCancel, _
                                                                           MessageBoxIcon.Question) Then
                ' Checking this fires chkImpreso_CheckedChanged, which sets m_venta.impresa and
                ' locks the form before saving or certifying. A failed certification puts the mark
                ' back as it was.
                Dim impresa As Boolean = m_venta.impresa
                chkImpreso.Checked = True

                Dim serie As SerieVenta
                serie = m_venta.ref_serie

                ' Certification runs only for an electronic series on a sale that is neither
                ' certified nor voided. The currency mode is set from es_dolarizada before
                ' certificarFEL is called.
                If serie.es_electronica And Not m_venta.get_certificada(serie.es_electronica) And _
                    Not m_venta.anulado Then
                    If serie.establecimiento > 0 Then
                        m_venta.establecimiento = serie.establecimiento
                    Else
                        m_venta.establecimiento = Sesion.empresa.establecimiento
                    End If
                    If Not String.IsNullOrEmpty(serie.direccion_fiscal) Then
                        m_venta.direccion_fiscal = serie.direccion_fiscal
                    Else
                        m_venta.direccion_fiscal = Sesion.empresa.direccion_fiscal
                    End If
                    Try
                        Cursor = Cursors.WaitCursor
                        btnImprimir.Enabled = False

                        If m_venta.es_dolarizada Then
                            Moneda.Dolares()
                        Else
                            Moneda.Quetzales()
                        End If

                        If IsNothing(nitValidado) OrElse nitValidado.tipo = Nit.tipoIdFel.SinDefinir Then
                            nitValidado = Venta.validarNit(m_venta.nit, m_venta.es_exportacion)
                        End If
                        m_venta.certificarFEL(nitValidado.tipo)
                    Catch ex As VentaFelException
                        MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        chkImpreso.Checked = impresa
                        Exit Sub
                    Finally
                        ' Finally also runs after the Exit Sub in the catch, so the open lines and
                        ' returns forms are locked and the button restored even when certification
                        ' fails.
                        If se_puede_abrir(f_lineas) Then f_lineas.permitidoEditar(False)
                        If se_puede_abrir(f_devoluciones) Then f_devoluciones.permitidoEditar(False)
                        btnImprimir.Enabled = True
                        Cursor = Cursors.Default()
                    End Try
                Else
                    If serie.establecimiento > 0 Then
                        m_venta.establecimiento = serie.establecimiento
                    Else
                        m_venta.establecimiento = Sesion.empresa.establecimiento
                    End If

                    If Not String.IsNullOrEmpty(serie.direccion_fiscal) Then
                        m_venta.direccion_fiscal = serie.direccion_fiscal
                    Else
                        m_venta.direccion_fiscal = Sesion.empresa.direccion_fiscal
                    End If

                    ' Non-electronic, certified or voided sales are saved here with update(True),
                    ' whereas guardar passes False, and the open child forms are then locked.
                    m_venta.update(True)

                    If se_puede_abrir(f_lineas) Then f_lineas.permitidoEditar(False)
                    If se_puede_abrir(f_devoluciones) Then f_devoluciones.permitidoEditar(False)
                End If

                ' Ticket series always use the electronic template. Other series choose by
                ' es_electronica, and non-electronic ones also fill DetalleFactura.
                If serie.imprimir_ticket Then
                    imprimir_ticket()
                Else
                    imprimir_formato(serie.es_electronica)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prepare starts the rendering; previewing, printing and exporting happen in the
    ''' RenderCompleted handler. Errors only show a message and reset the cursor.
    ''' </summary>
    Private Sub imprimir_ticket()
        Try
            m_venta.template_fel(ReportManager1, ImpresionFactura)
            ImpresionFactura.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default()
            Exit Sub
        End Try
    End Sub
    Private Sub imprimir_formato(es_electronica As Boolean)
        Try
            If es_electronica Then
                m_venta.template_fel(ReportManager1, ImpresionFactura)
            Else
                m_venta.template_formato(ReportManager1, ImpresionFactura, DetalleFactura)
            End If
            ImpresionFactura.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default()
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' After rendering, shows the preview viewer and prints. An InvalidOperationException ends here
    ''' without exporting. When a PDF folder is set in the parameters, the rendered document is also
    ''' exported to the path given by Fel.ventaPDF, and export errors only show a message.
    ''' </summary>
    Private Sub ImpresionFacturaRenderCompleted(sender As Object, e As EventArgs) Handles ImpresionFactura.RenderCompleted
        Try
            With New PerpetuumSoft.Reporting.View.PreviewForm(ImpresionFactura)
                .ReportViewer.Show()
                .ReportViewer.PrintReport()
            End With
        Catch ex As InvalidOperationException
            Exit Sub
        End Try
        If Not String.IsNullOrEmpty(Sesion.parametros.pdf_fel_carpeta) Then
            Try
                Dim exportFilter As PerpetuumSoft.Reporting.Export.ExportFilter
                exportFilter = New PerpetuumSoft.Reporting.Export.Pdf.PdfExportFilter()
                exportFilter.Export(ImpresionFactura.Document, Fel.ventaPDF(m_venta), False)
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Fills the report's named parameters, skipping a template with none. If a name is missing
    ''' from the template, the resulting NullReferenceException is caught with one message, and the
    ''' parameters after it stay unset.
    ''' </summary>
    Private Sub ImpresionFacturaGetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionFactura.GetReportParameter
        If e.Parameters.Count = 0 Then Exit Sub
        Try
            e.Parameters("empresa").Value = Sesion.empresa.nombre
            e.Parameters("razon").Value = m_venta.nombre_comercial

            e.Parameters("nit").Value = Sesion.empresa.nit

            Dim s As String
            s = m_venta.direccion_fiscal
            If String.IsNullOrEmpty(s) Then s = Sesion.empresa.direccion_fiscal

            e.Parameters("direccion").Value = s

            Dim str As String
            str = m_venta.establecimiento.ToString
            If String.IsNullOrEmpty(str) Then str = Sesion.empresa.establecimiento.ToString
            e.Parameters("establecimiento").Value = str

            e.Parameters("uuid").Value = m_venta.fel_uuid
            e.Parameters("serie_sat").Value = m_venta.fel_serie
            e.Parameters("numero_sat").Value = m_venta.fel_numero
            e.Parameters("nit_certificador").Value = m_venta.fel_nit_certificador
            e.Parameters("nombre_certificador").Value = m_venta.fel_nombre_certificador
            ' The certification timestamp uses 24-hour yyyy-MM-dd HH:mm:ss, while the emission
            ' date below uses dd/MM/yyyy.
            e.Parameters("timestamp_certificador").Value = m_venta.fel_timestamp_certificador.ToString("yyyy-MM-dd HH:mm:ss")

            e.Parameters("serie").Value = m_venta.serie
            e.Parameters("numero").Value = m_venta.numero
            e.Parameters("emision").Value = m_venta.fecha_emision.ToString("dd/MM/yyyy")

            e.Parameters("nit_cliente").Value = m_venta.nit
            e.Parameters("telefono_cliente").Value = m_venta.telefono
            e.Parameters("nombre_cliente").Value = m_venta.nombre
            e.Parameters("direccion_cliente").Value = m_venta.direccion

            e.Parameters("observaciones").Value = m_venta.concepto
            e.Parameters("tasa_dolares").Value = m_venta.tasa_dolares

            Dim formato_moneda As String
            Dim moneda_singular As String
            Dim moneda_plural As String
            formato_moneda = Constantes.FMoneda
            moneda_singular = Sesion.MonedaPrimaria.singular.ToUpper
            moneda_plural = Sesion.MonedaPrimaria.plural.ToUpper

            e.Parameters("abreviatura_moneda").Value = Sesion.MonedaPrimaria.abreviatura
            e.Parameters("signo_moneda").Value = Sesion.MonedaPrimaria.signo

            ' A dollarized sale switches the format, currency words, abbreviation and sign to
            ' dollars. TotalVenta below is then built in dollars too, so the words and the amounts
            ' match.
            If m_venta.es_dolarizada Then
                formato_moneda = "$#,##0.00;($#,##0.00)"
                moneda_singular = "DÓLAR"
                moneda_plural = "DÓLARES"

                e.Parameters("abreviatura_moneda").Value = "USD"
                e.Parameters("signo_moneda").Value = "$"
            End If

            Dim t As TotalVenta
            t = New TotalVenta(m_venta.id, m_venta.es_dolarizada)

            e.Parameters("subtotal").Value = t.detalle_subtotal.ToString(formato_moneda)
            e.Parameters("total").Value = t.detalle_total.ToString(formato_moneda)
            e.Parameters("total_descuento").Value = t.detalle_descuento.ToString(formato_moneda)
            ' The total in words comes from spell_numero with the chosen singular and plural; a
            ' dollarized total is spelled with DÓLAR or DÓLARES.
            e.Parameters("total_letras").Value = spell_numero(t.detalle_total, moneda_singular, moneda_plural)

            e.Parameters("cajero").Value = m_venta.usuario
            e.Parameters("fecha_impresion").Value = Date.Now.ToString("dd/MM/yyyy HH:mm:ss")

            Dim forma As String
            forma = "Contado"
            ' Payment form: vence 0 prints Contado, otherwise, for example, vence 30 prints
            ' "Crédito 30 días".
            If m_venta.vence > 0 Then forma = String.Format("Crédito {0} días", m_venta.vence)
            e.Parameters("forma_pago").Value = forma
            e.Parameters("vuelto_efectivo").Value = m_venta.vuelto_efectivo.ToString(Constantes.FMoneda)
            e.Parameters("vuelto_dolares").Value = m_venta.vuelto_dolares.ToString("$#,##0.00;($#,##0.00)")

            Dim p As ParametroGeneral
            p = New ParametroGeneral
            e.Parameters("observaciones_en_detalle").Value = p.mostrar_observaciones_en_lugar_de_detalles_en_ventas

            e.Parameters("anulado").Value = m_venta.anulado
            ' The exempt flag is derived from the sale's iva book being VentasExento.
            e.Parameters("es_exenta").Value = (m_venta.libro_iva = LibroIva.Tipos.VentasExento)
            e.Parameters("es_exportacion").Value = m_venta.es_exportacion
        Catch ex As NullReferenceException
            MessageBox.Show("Falta un parámetro en el formato del reporte.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

End Class
End Namespace
