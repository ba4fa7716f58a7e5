' Builds the sale editing form and fills it for either a new sale or an existing one, then wires
' its menu items to child windows. The constructor picks the path from the id. A new sale takes
' defaults from Sesion.parametros, picks a series, and fills m_venta through inicializar. A saved
' sale is loaded and pushed into the controls by cargar_datos, and actualizarImpresa then locks
' fields once it is printed. The constructor runs aplicar_permisos and cargar_cbbs before either
' path, because both read and select values in those combos. actualizar_totales recomputes the
' totals and resizes the right-hand bar, and the ver_ methods open or reuse one child window each.
Imports DORSANIA.Dal.Pg
Imports Q3.Rep.Util
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Export.Pdf
Imports PerpetuumSoft.Reporting.Data
Imports PerpetuumSoft.Reporting.Preview
Imports PerpetuumSoft.Reporting.View
Imports DORSANIA.General.VueltoTarjeta
Imports Q3.Fel.Interfaz
Imports Q3.Fel.ModeloCertificador
Imports Q3.Fel

Namespace Gui
Partial Public Class EditarVentaOperacion
    Inherits FormEdicion
#Region "Formularios adjuntos"
#End Region

    ''' <summary>
    ''' Set by the constructor when no sale series exists; Load checks it and closes the form there,
    ''' because the constructor itself stops early instead of finishing.
    ''' </summary>
    Private _cancelarLoad As Boolean = False
    ' ImpresionFactura, DetalleFactura and frmPreview are declared WithEvents, with their New, in
    ' EditarVentaOperacion.vb.

#Region "Inicialización"
    ''' <summary>
    ''' Inicializa una instancia del formulario de edición de venta
    ''' </summary>
    ''' <param name="id">Identificador de la venta, en caso de nuevo registro debe quedar en cero</param>
    ''' <param name="dolarizada">Indica si es una venta en dólares</param>
    Public Sub New(Optional id As Integer = Integer.MinValue, Optional dolarizada As Boolean = False)
        InitializeComponent()

        Me._guardar = False
        Me.id = id
        ' Only Integer.MinValue, the parameter default, marks a new record; any other id,
        ' including 0, takes the loading path below.
        Me.nuevo_registro = (id = Integer.MinValue)
        Me.txtTasa.Formato = Constantes.FMonedaTasa
        Me.txtTasa.decimales = Constantes.decimales_tasa

        ' Permissions and combo data sources must be in place before either branch, since both
        ' branches select values in these combos.
        Me.aplicar_permisos()
        Me.cargar_cbbs()
        If Me.nuevo_registro Then
            Me.m_venta = New Venta
            Me.m_venta.es_dolarizada = dolarizada
            If dolarizada Then
                ' Dollar sales show their totals through the moneda_dolares property, the same one
                ' actualizar_totales fills, so the labels start at zero in that form.
                Me.lblSubtotal.moneda_dolares = 0
                Me.lblDescuento.moneda_dolares = 0
                Me.lblTotal.moneda_dolares = 0
                Me.lblAnticipos.moneda_dolares = 0
                Me.lblPagar.moneda_dolares = 0
            End If
            Me.txtEmision.fecha = Servidor.fecha
            Me.Size = New Size(850, 675)
            With Sesion.parametros
                Me.txtTasa.numero = .tasa_dolares
                Me.cbbVence.SelectedValue = .vencimiento
                Me.cbbUsuario.SelectedValue = Dal.Pg.ConnString.usuario
                Me.cbbVendedores.SelectedValue = Sesion.ultimoVendedor
                Me.cbbOrigen.SelectedValue = .origen_venta
                Me.cbbDoc.SelectedValue = .tipodoc_ventas
                Me.cbbBodega.SelectedValue = Sesion.ultimaBodega
                Me.cbbListaPrecios.SelectedValue = Sesion.parametros.lista_precios_general

                ' Must follow the cbbDoc selection on the previous lines, because the series list
                ' is built for the selected document type.
                Me.actualizar_serie()
                Me.permitido_editar = True
                ' No selected series means the default document type has no series configured; the
                ' sale can't be numbered, so the form is abandoned.
                If IsNothing(Me.cbbSerie.SelectedValue) Then
                    Dim mensaje As String = "No ha configurado series de {0} y en parámetros generales el tipo de venta default es {0}, por favor configure una serie en Operación->Mantenimiento->Series de Ventas o cambie el parámetro general a un tipo de venta que tenga series configuradas."
                    If .tipodoc_ventas = TiposDocumento.FacturaVenta Then
                        mensaje = String.Format(mensaje, "facturas")
                    ElseIf .tipodoc_ventas = TiposDocumento.ReciboVenta Then
                        mensaje = String.Format(mensaje, "recibos")
                    End If
                    MessageBox.Show(mensaje, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' Exit Sub skips the rest of the constructor, including the inicializado flag
                    ' and the icon; the close is deferred to Load.
                    Me._cancelarLoad = True
                    Exit Sub
                End If
                ' inicializar reads the combo selections made above, so it has to run after them.
                Me.inicializar()
                ' Relies on m_venta.vence, which inicializar has just copied from cbbVence.
                Me.actualizar_vencimiento()
                ' inicializar always sets entrega_inmediata to True; only a Mostrador origin keeps
                ' it.
                If Me.m_venta.origen <> OrigenesVentas.Mostrador Then
                    Me.m_venta.entrega_inmediata = False
                    Me.chkInmediata.Checked = False
                End If
                ' A PDF needs a saved sale, so it stays disabled until the record exists.
                Me.PDFVentaToolStripMenuItem.Enabled = False
            End With
        Else
            Me._guardar = True 'Para evitar que limpie los detalles de las líneas con cada modificación.
            Me.m_venta = New Venta(id)
            Me.activar_lista_precios()
            Me.cargar_datos()
            Me.actualizarImpresa()
            Me.btnCrearNueva.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DuplicarVentas)
            Me.PDFVentaToolStripMenuItem.Enabled = True
        End If

        ' Runs for both paths, so grFel reflects the series stored on m_venta, whether it is new
        ' or loaded.
        Dim serie As New SerieVenta(m_venta.serie_id)

        grFel.Visible = serie.es_electronica
        ' Runs after both branches, so it replaces the "Venta: " title that cargar_datos sets.
        Me.Text = Me.m_venta(Me.nuevo_registro)

        Me.cbbUsuario.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.CajaGeneral) 'Dejar al final para que solo se permita cambiar si se han cargado datos y no viene null

        ' Set only after every control has been filled, so the flag marks the end of the
        ' constructor's work.
        Me.inicializado = True
        Me.actualizar_precios = False

        Me.Icon = My.Resources.caja
    End Sub

    ''' <summary>
    ''' Runs on every activation, so a new sale that requires a client keeps reopening the client
    ''' search until tiene_cliente is true.
    ''' </summary>
    Private Sub EditarVentaOperacion_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        If Me.nuevo_registro And Sesion.parametros.requerir_cliente_en_ventas Then
            If Not Me.m_venta.tiene_cliente Then
                Me.buscar_clientes()
            End If

        End If
    End Sub

    Private Sub EditarVentaOperacion_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' A constructor that found no series leaves this flag set; the form closes before any
        ' client search or totals.
        If Me._cancelarLoad Then
            Me.Close()
            Exit Sub
        End If

        ' Load runs before the first Activated event; once a client is picked here, the Activated
        ' check finds tiene_cliente and does nothing.
        If Me.nuevo_registro Then
            If Sesion.parametros.requerir_cliente_en_ventas Then
                If Not Me.m_venta.tiene_cliente Then
                    Me.buscar_clientes()
                End If
            End If
        End If
        Me.actualizar_totales()
    End Sub

    ''' <summary>
    ''' Inicializa los valores por defecto del objeto venta
    ''' </summary>
    Private Sub inicializar()
        With Me.m_venta
            ' Copies the current combo selections into the new sale; iva then depends on the
            ' chosen document type.
            .tipo_documento = Me.cbbDoc.SelectedValue
            .vence = Me.cbbVence.SelectedValue
            .fecha_emision = Me.txtEmision.Fecha
            .iva = TipoDocumento.iva(.tipo_documento)
            .lista_precios = Sesion.parametros.lista_precios_general

            ' Restores the last series used in this session, but only if it appears in the list
            ' for the current document type. Otherwise the first item chosen by actualizar_serie
            ' stays selected.
            If Sesion.ultimaSerieVenta <> Nothing Then
                For Each fila As DataRowView In cbbSerie.Items
                    If CInt(fila.Item(0)) = Sesion.ultimaSerieVenta Then
                        cbbSerie.SelectedValue = Sesion.ultimaSerieVenta
                    End If
                Next
            End If

            ' Column 1 holds the series text and SelectedValue its id. The constructor calls this
            ' only after confirming a series is selected, so SelectedItem is not Nothing here.
            .serie = cbbSerie.SelectedItem.Item(1).ToString
            .serie_id = cbbSerie.SelectedValue
            ' The next number is computed from the emission date, document type and series text,
            ' so changing any of them before this line changes the number.
            .numero = Venta.siguiente(.fecha_emision, .tipo_documento, .serie)
            txtNumero.Text = .numero
            ' A new sale starts with no payments, discount or print mark; the payment fields are
            ' zero or empty strings rather than Nothing.
            .pago_efectivo = 0
            .pago_tarjeta = 0
            .pago_cheque = 0
            .pago_dolares = 0
            .tasa_dolares = txtTasa.Numero
            .proveedor_tarjeta = ""
            .detalle_cheque = ""
            .descuento = 0
            .impresa = False
            .usuario = Dal.Pg.ConnString.usuario
            .fecha_operacion = Dal.Pg.Servidor.fecha
            ' The accounting date starts equal to the emission date.
            .fecha_contable = .fecha_emision
            .entrega_inmediata = True
            ' Integer.MinValue means no client; actualizar_nit_desde_cliente also treats 0 as no
            ' client.
            .idReferenciaContacto = Integer.MinValue
            .detalle_tarjeta = ""
            .concepto = ""
            .vendedor = Me.cbbVendedores.SelectedValue
            ' The vendor's commission is copied into the sale and shown, so changing the vendor
            ' afterwards doesn't update it here.
            Dim v_objVendedor As New Vendedor(.vendedor)
            .comision = v_objVendedor.comision
            Me.txtComisionVendedor.Valor = .comision
            Me.chkanulado.Checked = .anulado
            .origen = cbbOrigen.SelectedValue
            .empresa = Sesion.empresa.id
        End With

        ' The IVA book is only chosen when the sale carries IVA. Venta.ultimoLibroIVA picks the
        ' last book used for this series.
        Me.actualizar_iva()
        If Me.m_venta.lleva_iva Then
            Me.m_venta.libro_iva = Venta.ultimoLibroIVA(m_venta.serie)
            Me.cbbLibroIva.SelectedValue = Me.m_venta.libro_iva
        End If

        Me.chkInmediata.Checked = Me.m_venta.entrega_inmediata
        ' The deliveries menu only makes sense when goods are not handed over immediately.
        EntregasToolStripMenuItem.Enabled = Not Me.m_venta.entrega_inmediata

        Me.lblDescuento.moneda = 0

        'Esto debe ir al final.
        Me.nuevo_registro = True
        Me.nit_modificado = False
    End Sub

    ''' <summary>
    ''' Carga los datos de la venta por editar
    ''' </summary>
    Private Sub cargar_datos()
        With Me.m_venta
            Me.txtNit.Text = .nit
            Me.txtNombre.Text = .nombre
            Me.txtDireccion.Text = .direccion
            Me.txtTelefono.Text = .telefono

            ' Order matters: the document type drives the series list that actualizar_serie
            ' rebuilds, and only then can the saved serie_id be selected. Selecting it earlier
            ' would be lost when the list is rebuilt.
            Me.cbbDoc.SelectedValue = .tipo_documento
            Me.actualizar_serie()
            Me.cbbSerie.SelectedValue = .serie_id
            Me.txtNumero.Text = .numero
            Me.txtEmision.fecha = .fecha_emision

            Me.cbbListaPrecios.SelectedValue = .lista_precios
            Me.CotizacionesToolStripMenuItem.Enabled = False

            Me.cbbVence.SelectedValue = .vence
            ' A credit sale (vence > 0 days) takes no direct payments, while collection requests
            ' are enabled only for credit sales.
            If Me.m_venta.vence > 0 Then
                Me.PagosToolStripMenuItem.Enabled = False
            End If

            Me.txtFechaEstimadaCobro.fecha = .cobro_estimado

            Me.SolicitudesToolStripMenuItem.Enabled = .vence > 0

            Me.lblDescuento.moneda = .descuento

            Me.chkImpreso.Checked = .impresa

            Me.chkInmediata.Checked = .entrega_inmediata
            Me.chkanulado.Checked = .anulado

            Me.cbbOrigen.SelectedValue = .origen

            Me.cbbUsuario.SelectedValue = .usuario
            Me.cbbVendedores.SelectedValue = .vendedor
            Me.txtComisionVendedor.Valor = .comision
            Me.actualizar_iva()
            If Me.m_venta.lleva_iva Then
                Me.cbbLibroIva.SelectedValue = Me.m_venta.libro_iva
            End If

            ' Totals and journal totals are recalculated from the stored sale id rather than read
            ' from the controls.
            Me.actualizar_totales()
            Me.actualizar_totales_partida()

            Me.Text = "Venta: " & .numero

            If .tiene_cliente Then
                Dim objContacto As New Contacto(.idReferenciaContacto)

                Dim nombreContacto As String = objContacto.nombre_completo
                If Not String.IsNullOrEmpty(nombreContacto) Then
                    ' WinForms labels treat a single & as a mnemonic marker, so it is doubled to
                    ' show a client name such as "A & B" literally.
                    nombreContacto = nombreContacto.Replace("&", "&&")
                    Me.lblCliente.Text = nombreContacto
                End If

                Me.CotizacionesToolStripMenuItem.Enabled = True
            End If

            Me.btnImprimir.Enabled = True
            Me.btnCrearNueva.Enabled = False

            Me.mostrar_datos_fel()

            Me.cbbBodega.SelectedValue = .bodega

            Me.txtTasa.numero = .tasa_dolares

            Me.chkExportacion.Checked = .es_exportacion

            Me.DetalleProyectosToolStripMenuItem.Enabled = True
            Me.DetalleToolStripMenuItem.Enabled = True
            Me.DetalleImpresiónToolStripMenuItem.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DetalleImpresionVentas)
            Me.DevolucionesToolStripMenuItem.Enabled = True
            Me.AnticiposToolStripMenuItem.Enabled = True
            Me.CotizacionesToolStripMenuItem.Enabled = True
            Me.EntregasToolStripMenuItem.Enabled = Not Me.m_venta.entrega_inmediata
            ' For a Date, Nothing is the default value, meaning never emailed. Otherwise the menu
            ' shows the send date as dd/MM/yyyy and the user who sent it.
            If .enviada_por_correo = Nothing Then
                Me.EnviarPorCorreoToolStripMenuItem.Text = "Enviar por correo"
            Else
                Me.EnviarPorCorreoToolStripMenuItem.Text = String.Format("Reenviar por correo (enviada el {0} por {1})",
                                                                         .enviada_por_correo.ToString("dd/MM/yyyy"),
                                                                         .enviada_por_correo_usuario)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Activa o desactiva los elementos de menú si el usuario actual no tiene permiso para operar aquello.
    ''' </summary>
    Private Sub aplicar_permisos()
        ' Without the journal permission, the totals group and the menu item are removed outright
        ' rather than disabled, so later Enabled changes can't bring them back.
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.PartidasContables) Then
            flpDerecha.Controls.Remove(Me.grTotalesPartida)
            EditarToolStripMenuItem.DropDownItems.Remove(Me.DetallePartidaToolStripMenuItem)
        End If

        ' Several of these Enabled states are set again later by cargar_datos and
        ' actualizarImpresa for existing sales.
        Me.chkanulado.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.AnularVentas)
        Me.cbbListaPrecios.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.ListaPreciosVenta)
        Me.cbbBodega.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.SeleccionarBodegaVentas)

        Me.btnCrearNueva.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DuplicarVentas)

        Me.txtEmision.ReadOnly = Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.FechaVentas)

        Me.txtNumero.ReadOnly = Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.NumeroVentas)

        Me.cbbVence.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.PlazoVentas)

        Me.DetalleImpresiónToolStripMenuItem.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DetalleImpresionVentas)

    End Sub

    ''' <summary>
    ''' Muestra los convenientes items (catálogos) en cada combobox
    ''' </summary>
    Private Sub cargar_cbbs()
        Dim v_dtv As DataView

        ' Each combo gets a DataView or list, with DisplayMember as the visible text and
        ' ValueMember as the value that SelectedValue reads and writes.
        v_dtv = New DataView(Vencimiento.lista)
        With Me.cbbVence
            .DataSource = v_dtv
            .DisplayMember = "nombre"
            .ValueMember = "dias"
        End With

        v_dtv = New DataView(Usuario.lista)
        With Me.cbbUsuario
            .DataSource = v_dtv
            .DisplayMember = "nombre"
            .ValueMember = "usuario"
        End With

        v_dtv = New DataView(Vendedor.lista)
        With Me.cbbVendedores
            .DataSource = v_dtv
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
        
        With Me.cbbDoc
            .DataSource = TipoDocumento.lista_ventas()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With Me.cbbOrigen
            .DataSource = OrigenVenta.lista
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With Me.cbbLibroIva
            .DataSource = LibroIva.lista_ventas()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With Me.cbbSerie
            ' At this point cbbDoc shows its first item, not the configured default. The
            ' constructor rebuilds this list through actualizar_serie once the document type is
            ' chosen.
            .DataSource = SerieVenta.combo(Me.cbbDoc.SelectedValue, Me.nuevo_registro)
            .DisplayMember = "serie"
            .ValueMember = "serie"
        End With

        With Me.cbbListaPrecios
            .DataSource = ListaPrecios.lista_combobox()
            .DisplayMember = "nombre"
            .ValueMember = "id"
            ' Starts with value 0 selected; the new-sale path then selects the general price list
            ' from parameters.
            .SelectedValue = 0
        End With

        With Me.cbbBodega
            .DataSource = Bodega.lista()
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .SelectedValue = 0
        End With
    End Sub

    ''' <summary>
    ''' Muestra los totales de la venta
    ''' </summary>
    Private Sub actualizar_totales()
        Dim dolarizada As Boolean = Me.m_venta.es_dolarizada
        ' TotalVenta recomputes every total from the stored sale id. Its quetzal and dollar detail
        ' totals are copied back into m_venta.monto and monto_dolares.
        totales = New TotalVenta(Me.m_venta.id, dolarizada)

        'just to keep things compatible
        Me.m_venta.monto_dolares = totales.detalle_total_dolares
        Me.m_venta.monto = totales.detalle_total_quetzales

        With totales
            If Me.m_venta.es_dolarizada Then
                Me.lblSubtotal.moneda_dolares = .detalle_subtotal
                Me.lblTotal.moneda_dolares = .detalle_total
                Me.lblDescuento.moneda_dolares = .detalle_descuento
                Me.lblAnticipos.moneda_dolares = .anticipos_total
                Me.lblPagar.moneda_dolares = .a_pagar

                ' Printing is enabled by se_puede_imprimir in both currencies. The printed total
                ' turns red when it doesn't match the detail total.
                Me.btnImprimir.Enabled = .se_puede_imprimir
                Me.labelImprimir.moneda_dolares = .impresion_total
            Else
                Me.lblSubtotal.moneda = .detalle_subtotal
                Me.lblTotal.moneda = .detalle_total
                Me.lblDescuento.moneda = .detalle_descuento
                Me.lblAnticipos.moneda = .anticipos_total
                Me.lblPagar.moneda = .a_pagar

                Me.btnImprimir.Enabled = .se_puede_imprimir
                Me.labelImprimir.moneda = .impresion_total
            End If

            If .no_cuadra_detalle_con_impresion Then
                Me.labelImprimir.ForeColor = Color.Red
                Me.labelImprimirTotal.ForeColor = Color.Red
            Else
                Me.labelImprimir.ForeColor = Control.DefaultForeColor
                Me.labelImprimirTotal.ForeColor = Control.DefaultForeColor
            End If
        End With

        ' Runs after the totals so that panel visibility follows the new figures.
        actualizarBarraDerecha()
    End Sub

    ''' <summary>
    ''' Actualiza la visualizacion de totales
    ''' </summary>
    Private Sub actualizarBarraDerecha()
        ' Rows are hidden when they would show nothing useful: a zero discount, no advances, or no
        ' exchange rate for a sale that isn't in dollars.
        Me.pnlDescuento.Visible = totales.detalle_descuento <> 0
        Me.pnlImprimir.Visible = totales.se_puede_imprimir
        Me.pnlAPagar.Visible = totales.anticipos_total <> 0
        Me.pnlTasa.Visible = Me.m_venta.es_dolarizada

        ' The height is the sum of the visible panels and buttons only. For example, three visible
        ' 30-pixel panels and a 25-pixel button give alto 115, so flowTotales becomes 165 high and
        ' grTotales 175.
        Dim alto As Integer = 0
        For Each obj As Control In Me.flowTotales.Controls
            If TypeOf obj Is Panel Or TypeOf obj Is Button Then
                If obj.Visible Then alto += obj.Height
            End If
        Next

        Me.flowTotales.Size = New Size(Me.flowTotales.Width, alto + 50)
        Me.grTotales.Size = New Size(Me.grTotales.Size.Width, alto + 60)
    End Sub

    ''' <summary>
    ''' Actualiza el nit a partir del cliente.
    ''' </summary>
    Private Sub actualizar_nit_desde_cliente()
        ' Client data only overwrites the header while the sale has a real client (not MinValue or
        ' 0), is not printed, and is not certified for an electronic series.
        If m_venta.idReferenciaContacto <> Integer.MinValue AndAlso m_venta.idReferenciaContacto <> 0 AndAlso Not Me.m_venta.impresa AndAlso Not Me.m_venta.get_certificada(Me.m_venta.ref_serie.es_electronica) Then
            Dim cliente As New Contacto(Me.m_venta.idReferenciaContacto)
            ' A client without a NIT leaves the header untouched. The address is replaced only
            ' when the client has one, but the phone is always copied, even if empty.
            If Not String.IsNullOrEmpty(cliente.nit) Then
                Me.m_venta.nit = cliente.nit
                Me.m_venta.nombre = cliente.nombre_factura
                If Not String.IsNullOrEmpty(cliente.direccion_factura) Then
                    Me.m_venta.direccion = cliente.direccion_factura
                End If
                Me.m_venta.telefono = cliente.telefono_factura

                Me.txtNit.Text = Me.m_venta.nit
                Me.txtNombre.Text = Me.m_venta.nombre
                Me.txtDireccion.Text = Me.m_venta.direccion
                Me.txtTelefono.Text = Me.m_venta.telefono
            End If
        End If
    End Sub

    ''' <summary>
    ''' Inhabilita controles dependiendo de si ya fue impresa la factura.
    ''' </summary>
    Private Sub actualizarImpresa()
        ' Printing locks the editable header: permitido_editar drives every Enabled below, and
        ' permission checks are added only where the field is editable.
        Me.permitido_editar = Not m_venta.impresa

        Me.lblAvisoEdicion.Visible = Not Me.permitido_editar

        Me.chkImpreso.Visible = Sesion.permitidos.tareaPermitida(Tarea.Tareas.MarcarVentasImpresas)
        Me.chkImpreso.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.MarcarVentasImpresas)

        Me.cbbUsuario.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.CajaGeneral)
        Me.lblUsuario.Enabled = Me.cbbUsuario.Enabled

        Me.txtNit.Enabled = Me.permitido_editar
        Me.txtNombre.Enabled = Me.permitido_editar
        Me.txtDireccion.Enabled = Me.permitido_editar
        Me.txtTelefono.Enabled = Me.permitido_editar
        Me.btnBuscar.Enabled = Me.permitido_editar

        Me.cbbDoc.Enabled = Me.permitido_editar
        Me.cbbSerie.Enabled = Me.permitido_editar

        Me.txtNumero.Enabled = Me.permitido_editar
        Me.txtEmision.Enabled = Me.permitido_editar
        Me.cbbVence.Enabled = Me.permitido_editar
        ' Plazo needs both an unprinted sale and the PlazoVentas permission.
        If cbbVence.Enabled Then
            cbbVence.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.PlazoVentas)
        End If

        Me.cbbVendedores.Enabled = Me.permitido_editar

        Me.txtTasa.Enabled = Me.permitido_editar
        Me.cbbOrigen.Enabled = Me.permitido_editar
        Me.chkExportacion.Enabled = Me.permitido_editar

        Me.cbbListaPrecios.Enabled = Me.permitido_editar
        If Me.permitido_editar Then
            Me.cbbBodega.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.SeleccionarBodegaVentas)
        Else
            Me.cbbBodega.Enabled = False
        End If

        If Me.permitido_editar Then
            Me.cbbLibroIva.Enabled = Me.m_venta.lleva_iva
        Else
            ' permitido_editar is False in this branch, so the IVA book is always disabled for a
            ' printed sale.
            Me.cbbLibroIva.Enabled = Me.permitido_editar
        End If

        chkanulado.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.AnularVentas)

        ' These stay available even on printed sales: editing, estimated collection date, the
        ' three fields next to grFel and printing.
        Me.btnEditar.Enabled = True
        Me.txtFechaEstimadaCobro.Enabled = True

        Me.txtFelUuid.Enabled = True
        Me.txtFelSerie.Enabled = True
        Me.txtFelNumero.Enabled = True

        Me.btnImprimir.Enabled = True
        ' Duplicating needs a saved sale and the DuplicarVentas permission.
        Me.btnCrearNueva.Enabled = Not Me.nuevo_registro
        If Me.btnCrearNueva.Enabled Then
            Me.btnCrearNueva.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DuplicarVentas)
        End If
    End Sub

    ''' <summary>
    ''' Actualiza el combobox de series de acuerdo al tipo de documento seleccionado, carga el datascource al combobox y selecciona el primer item si es que hay alguna
    ''' Adicionalmente actualiza la visibilidad de la Informacion de la certificacion electronica
    ''' </summary>
    Private Sub actualizar_serie()
        With Me.cbbSerie
            ' The series list depends on the document type and on whether the sale is new. The
            ' first series is selected when any exist; otherwise the index is -1 and SelectedValue
            ' stays Nothing, which the constructor checks.
            .DataSource = SerieVenta.combo(Me.cbbDoc.SelectedValue, Me.nuevo_registro)
            .DisplayMember = "serie"
            .ValueMember = "id"

            If .Items.Count > 0 Then .SelectedIndex = 0 Else .SelectedIndex = -1
        End With

        ' The series may have changed, so the grFel group is shown or hidden again.
        Me.mostrar_datos_fel()
    End Sub

    Private Sub actualizar_vencimiento()
        'Si la venta es a crédito no se pueden hacer pagos. Excepto anticipos.
        If Me.m_venta.vence > 0 Then
            Me.PagosToolStripMenuItem.Enabled = False

            Me.m_venta.pago_efectivo = 0
            Me.m_venta.pago_tarjeta = 0
            Me.m_venta.pago_cheque = 0
            Me.m_venta.proveedor_tarjeta = ""
            Me.m_venta.comision_tarjeta = 0
            Me.m_venta.detalle_cheque = ""
        Else
            Me.PagosToolStripMenuItem.Enabled = True
        End If

        ' Collection requests are only available for saved sales.
        If Not Me.nuevo_registro Then
            'Las solicitudes de cobro solo dependen de si la venta tiene plazo de crédito mayor que cero.
            Me.SolicitudesToolStripMenuItem.Enabled = Me.m_venta.vence > 0
        End If
    End Sub

    ''' <summary>
    ''' Actualiza la visibilidad de la Informacion de la certificacion electronica
    ''' </summary>
    Private Sub mostrar_datos_fel()
        Dim esElectronica As Boolean = False
        ' nz_integer guards against a Nothing SelectedValue when the series list is empty.
        Dim serie As New SerieVenta(Utilidades.nz_integer(Me.cbbSerie.SelectedValue))
        If Not IsNothing(serie) Then
            esElectronica = serie.es_electronica
            grFel.Visible = esElectronica
            If esElectronica Then
                Me.txtFelUuid.Text = Me.m_venta.fel_uuid
                Me.txtFelSerie.Text = Me.m_venta.fel_serie
                Me.txtFelNumero.Text = Me.m_venta.fel_numero
                ' The two certifier values are joined on separate lines. The timestamp is added as
                ' a third line only when it is not the default Date value.
                Me.labelDatosFEL.Text = Utilidades.nz_string(Me.m_venta.fel_nit_certificador) + vbCrLf + Utilidades.nz_string(Me.m_venta.fel_nombre_certificador)
                If Me.m_venta.fel_timestamp_certificador <> Nothing Then
                    Me.labelDatosFEL.Text += vbCrLf + Me.m_venta.fel_timestamp_certificador.ToString("dd/MM/yyyy HH:mm:ss")
                End If
            End If
        End If
    End Sub

#End Region

#Region "Enlaces a otros formularios."

    Private Sub ver_entregas()
        ' Each ver_ method reuses its child window unless Utilidades.se_puede_abrir rejects it,
        ' and only then creates a new one. It then shows and focuses the window.
        If Not Utilidades.se_puede_abrir(Me.f_entregas) Then
            Me.f_entregas = New EntregasVenta(Me.m_venta)
        End If

        Me.f_entregas.Show()
        Me.f_entregas.Focus()
    End Sub

    Private Sub ver_observaciones()
        If Not Utilidades.se_puede_abrir(Me.f_observaciones) Then
            Me.f_observaciones = New EditarObservacionesVenta(m_venta.concepto, True)
        End If

        Me.f_observaciones.Show()
        Me.f_observaciones.Focus()
    End Sub

    Private Sub ver_solicitudes()
        If Not Utilidades.se_puede_abrir(Me.f_solicitudes) Then
            Me.f_solicitudes = New SolicitudesCobro(Me.m_venta)
        End If

        Me.f_solicitudes.Show()
        Me.f_solicitudes.Focus()
    End Sub

    Private Sub ver_cotizaciones()
        ' Quotations belong to a client, so the window is refused until the sale has one.
        If Not Me.m_venta.tiene_cliente Then
            MessageBox.Show("Para ver cotizaciones debe haber un cliente asociado a la venta.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        If Not Utilidades.se_puede_abrir(Me.f_cotizaciones) Then
            Me.f_cotizaciones = New EditarCotizacionesVenta(Me.m_venta, True)
        End If

        Me.f_cotizaciones.Show()
        Me.f_cotizaciones.Focus()
    End Sub
#End Region

#Region "Logica de partidas."
    Private Sub actualizar_totales_partida()
        ' Journal totals are loaded by the sale id. The saldo is debe minus haber, so debe 500 and
        ' haber 350 show 150.
        Me.totalesPartida = New TotalPartida(Me.id)
        With Me.totalesPartida
            Me.lblDebe.moneda = .debe
            Me.lblHaber.moneda = .haber
            Me.lblSaldo.moneda = .debe - .haber
        End With
    End Sub

    Private Sub ver_lineas_partida()
        ' Same permission that aplicar_permisos uses to remove the journal menu item.
        If Sesion.permitidos.tareaPermitida(Tarea.Tareas.PartidasContables) Then
            If Not Utilidades.se_puede_abrir(Me.f_partida) Then
                Me.f_partida = New EditarLineasPoliza(Me.m_venta)
            End If

            Me.f_partida.Show()
            Me.f_partida.Focus()
        End If

    End Sub
#End Region

    Private Sub ver_lineas()
        ' New sales can't open their lines; inicializar also leaves nuevo_registro True.
        If Me.nuevo_registro Then Exit Sub

        If Not Utilidades.se_puede_abrir(Me.f_lineas) Then
            ' The second argument lets the lines window edit only while the sale is neither
            ' printed nor certified.
            Me.f_lineas = New EditarLineasVenta(Me.m_venta, Not Me.m_venta.impresa AndAlso Not Me.m_venta.get_certificada(Me.m_venta.es_electronica))
        End If

        Me.f_lineas.Show()
        Me.f_lineas.Focus()
    End Sub

    Private Sub ver_devoluciones()

        If Not Utilidades.se_puede_abrir(Me.f_devoluciones) Then
            ' Returns get the same editable rule as the lines: not printed and not certified.
            Me.f_devoluciones = New EditarDevolucionesVenta(Me.m_venta, Not Me.m_venta.impresa AndAlso Not Me.m_venta.get_certificada(Me.m_venta.es_electronica))
        End If

        Me.f_devoluciones.Show()
        Me.f_devoluciones.Focus()
    End Sub


End Class
End Namespace
