' Edits the session's general parameters and a few fields of the current company. On Load,
' cargar_cbbs fills the combos, then every control is set from Sesion.parametros (m) and
' Sesion.empresa (p), and inicializado is set last. Each change handler acts only once
' inicializado is True: it copies the control's value into m and marks modificado. guardar then
' writes m, reloads the session parameters, writes p, reassigns the default company and closes.
' actualizarCertificador reshapes the electronic invoicing group boxes to fit whichever
' certificador m currently holds.
Imports DORSANIA.General

Imports DORSANIA.General.Utilidades
Imports DORSANIA.General.Controles
Imports System.Data
Imports Q3.Modelos
Imports DORSANIA.General.Constantes

Namespace Gui
Partial Public Class ParametrosGenerales
    Inherits FormEdicion
    Implements IFormPadre

    ''' <summary>
    ''' Public field that other code can assign; no handler for it is declared in this file.
    ''' </summary>
    Public WithEvents papa As MenuInicial
    ''' <summary>
    ''' Registry of EditarEmpresa windows opened from this form, created in the constructor with Me
    ''' as owner. editar_empresa uses it to reuse the window already open for a company id instead
    ''' of opening a second one.
    ''' </summary>
    Private WithEvents hijos_empresas As Hijos
    ''' <summary>
    ''' Only touched when this form closes, through Utilidades.cerrar_si_se_puede.
    ''' </summary>
    Private WithEvents f_perfiles As PerfilesImportacion

    ''' <summary>
    ''' Raised from FormClosed so the form that opened this one learns it is gone, as the IFormPadre
    ''' contract requires.
    ''' </summary>
    Public Event Cerrado As IFormPadre.FormCerradoEventHandler Implements IFormPadre.FormCerrado

    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        hijos_empresas = New Hijos(Me)
        Size = New Size(645, 645)
        ' Hands btnCerrar to the base FormEdicion as its close button.
        CerrarButton = btnCerrar
        Icon = My.Resources.parametros
    End Sub


    Private Sub ParametrosGenerales_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Must run before the assignments below, because SelectedValue can only match a row once a
        ' combo has its DataSource and ValueMember. cbbCertificador and cbbPdfFelAgrupar also need
        ' their items before SelectedItem is set.
        cargar_cbbs()

        ' Format and decimals are configured before set_numero further down, so the stored rate is
        ' shown with the currency-rate format.
        txtTasa.Formato = FMonedaTasa
        txtTasa.decimales = decimales_tasa
        txtDecimalesPrecioUnitario.Minimo = 0

        ' From here on, every handler writes into this same m object, and guardar later persists
        ' it.
        m = Sesion.parametros
        chkExistencias.Checked = m.requerir_existencias_al_vender
        cbbCampoEstandar.SelectedItem = m.campo_estandar_agregar_productos
        chkDetalle.Checked = m.default_abierto
        ' Matched against the "dias" column bound in cargar_cbbs, so the stored value is a day
        ' count, not a row id.
        cbbVencimientos.SelectedValue = m.vencimiento
        chbTarjetaRegalo.Checked = m.tarjeta_regalo
        chkCliente.Checked = m.requerir_cliente_en_ventas
        chbMostrarAdministrativo.Checked = m.mostrar_administrativo_estados_financieros


        txtTasa.set_numero(m.tasa_dolares)
        txtDecimalesPrecioUnitario.Text = m.decimales_precio_unitario_ventas.ToString
        chkUltimo.Checked = m.costeo_ultima_compra

        cbbTipo.SelectedValue = m.tipo_entrega

        cbbOrigen.SelectedValue = m.origen_venta

        cbbTipoDoc.SelectedValue = m.tipodoc_ventas

        chbPreferirFactura.Checked = m.preferir_nombre_factura
        chkImprimirAsociados.Checked = m.imprimir_partidas_asociados_transaccion

        ' In VB "\\" is literally two backslashes, so doubled separators are collapsed for
        ' display. For example, a stored "C:\\Img" shows as "C:\Img". txtDocumentos_TextChanged
        ' stores whatever text the box holds, so an edit saves the single-backslash form.
        txtDocumentos.Text = m.carpeta_imagenes_documentos.Replace("\\", "\")

        chkActivarLibro.Checked = m.activar_libros
        chkLibroEnCompras.Checked = m.libro_default_en_compras
        chkLibroEnCompras.Enabled = m.activar_libros

        chkUsarGruposCategorias.Checked = m.usar_grupos_categorias

        chkLector.Checked = m.usar_lector

        chkSurtirBodegasDetalleCompras.Checked = m.surtir_bodegas_en_detalle_compras
        chkRequerirProveedor.Checked = m.requerir_proveedor_en_compras_credito

        chkActivarVehiculos.Checked = m.activar_vehiculos

        chkRequerirProyecto.Checked = m.requerir_proyecto_en_ventas
        chkRequerirDetalleContratosProyectos.Checked = m.requerir_detalle_en_contratos_proyectos
        cbbSerie.SelectedValue = m.serie_proyectos

        ' -1 is the stored sentinel for "no discount limit": the box is unchecked, the value is
        ' shown as 0 and the text box is disabled. Any other value is a real percentage. Whether
        ' it can be edited depends on the LimitesDescuentoProductos task permission, and the text
        ' box follows the checkbox's enabled state.
        If m.limite_descuento_porcentaje_catalogo = -1 Then
            chkLimiteDescuento.Checked = False
            txtLimiteDescuento.Valor = 0
            txtLimiteDescuento.Enabled = False
        Else
            chkLimiteDescuento.Checked = True

            txtLimiteDescuento.Valor = m.limite_descuento_porcentaje_catalogo
            chkLimiteDescuento.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.LimitesDescuentoProductos)
            txtLimiteDescuento.Enabled = chkLimiteDescuento.Enabled
        End If

        cbbListaPrecios.SelectedValue = m.lista_precios_general

        cbbRegimenIsr.SelectedValue = m.regimen_isr

        cbbAfiliacionIva.SelectedValue = m.afiliacion_iva
        chkAgenteRetenedor.Checked = m.agente_retenedor_iva

        chkMostrarObservaciones.Checked = m.mostrar_observaciones_en_lugar_de_detalles_en_ventas

        cbbLibroIVA.SelectedValue = m.libro_iva_ventas

        chkPreciosDolares.Checked = m.precios_en_dolares

        ' Both URL boxes show fel_url. txtFelUrl_TextChanged and txtUrl2_TextChanged both write
        ' that same field, so whichever box is edited last wins. The Cari layout is the one that
        ' shows txtUrl2.
        txtFelUrl.Text = m.fel_url
        txtUrl2.Text = m.fel_url
        txtFelAppToken.Text = m.fel_app_token

        txtCliente.Text = m.fel_cliente
        txtUsuario.Text = m.fel_usuario
        txtClave.Text = m.fel_clave

        chkSucursal.Checked = m.es_sucursal

        cbbCertificador.SelectedItem = m.certificador

        txtTasaIva.Valor = m.tasa_iva

        txtPdfFelCarpeta.Text = m.pdf_fel_carpeta.Replace("\\", "\")

        cbbPdfFelAgrupar.SelectedItem = m.pdf_fel_agrupar

        txtServidorSmtp.Text = m.smtp_servidor
        txtUsuarioSmtp.Text = m.smtp_usuario
        txtPasswordSmtp.Text = m.smtp_password
        txtPuertoSmtp.Numero = m.smtp_puerto
        txtAsuntoSmtp.Text = m.smtp_asunto
        txtMensajeSmtp.Text = m.smtp_mensaje
        txtCCSmtp.Text = m.smtp_cc

        cbbRubroBoletaSueldo.SelectedValue = m.rubro_boletas_sueldos
        cbbRubroGasto.SelectedValue = m.rubro_gastos
        cbbRubroFactura.SelectedValue = m.rubro_facturas_especiales
        cbbRubroHoja.SelectedValue = m.rubro_hojas
        cbbRubroRetencion.SelectedValue = m.rubro_retenciones
        cbbRubroSalida.SelectedValue = m.rubro_salidas

        cbbDiaLimite.SelectedValue = m.dia_limite_descuentos_proyectos
        chkNoFacturarCobrosParciales.Checked = m.no_facturar_cobro_parcial_proyectos
        txtEnvio.Valor = m.presupuesto_cotizacion_envio
        txtArancel.Valor = m.presupuesto_cotizacion_arancel
        txtIva.Valor = m.presupuesto_cotizacion_iva
        txtAduanales.Valor = m.presupuesto_cotizacion_aduanales
        txtCop.Valor = m.presupuesto_cotizacion_cop
        txtMargen.Valor = m.presupuesto_cotizacion_margen
        txtDescuento.Valor = m.presupuesto_cotizacion_descuento

        ' Applies the layout for the stored certificador. The combo's SelectedIndexChanged handler
        ' cannot do it here, because inicializado is still False.
        actualizarCertificador()


        ' Company fields come from p. The NIC/NIIF texts a few lines down belong to m, even though
        ' they sit among the company fields.
        p = Sesion.empresa

        txtNombreEmpresa.Text = p.nombre
        txtRazonEmpresa.Text = p.razon
        txtNitEmpresa.Text = p.nit
        txtDireccionEmpresa.Text = p.direccion_fiscal
        txtUbicacion.Text = p.ubicacion
        txtNITContador.Text = p.contador_nit
        txtNombreContador.Text = p.contador_nombre

        txtNIC.Text = m.texto_nic
        txtNIIF.Text = m.texto_niif

        cbbPersoneria.SelectedValue = p.personeria_rdon

        ' Set only after every control is loaded. Each assignment above (and the DataSource
        ' bindings in cargar_cbbs) fires CheckedChanged, SelectedIndexChanged or TextChanged, and
        ' this flag keeps those handlers from writing back into m or marking modificado during
        ' load.
        inicializado = True
    End Sub

    ''' <summary>
    ''' Binds each combo's display/value columns before its DataSource, so the binding uses them
    ''' from the start. Vencimiento, TipoEntrega and OrigenVenta are wrapped in a new DataView per
    ''' combo; the other combos are bound directly to what their list members return.
    ''' </summary>
    Private Sub cargar_cbbs()
        Dim v As New DataView(Vencimiento.lista)
        With cbbVencimientos
            .DisplayMember = "nombre"
            ' The value is the number of days, which cbbVencimientos_SelectedIndexChanged stores
            ' in m.vencimiento.
            .ValueMember = "dias"
            .DataSource = v
        End With

        Dim tipos As New DataView(TipoEntrega.lista)
        With cbbTipo
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = tipos
        End With

        Dim origenes As New DataView(OrigenVenta.lista)
        With cbbOrigen
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = origenes
        End With

        With cbbTipoDoc
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = TipoDocumento.lista_ventas
        End With

        With cbbRegimenIsr
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = Sesion.regimenesIsr
        End With

        With cbbAfiliacionIva
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = Sesion.afiliacionesIVA
        End With

        With cbbLibroIVA
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = LibroIva.lista_ventas
        End With

        ' Filled with plain items rather than a data source. cbbCertificador_SelectedIndexChanged
        ' stores SelectedItem.ToString, so m.certificador holds the item's text and is compared
        ' with these same members in actualizarCertificador.
        With cbbCertificador
            .Items.Add(Fel.Certificadores.Cari)
            .Items.Add(Fel.Certificadores.Digifact)
            .Items.Add(Fel.Certificadores.Ecofactura)
            ' Selecting index 0 here fires SelectedIndexChanged, but it is ignored because
            ' inicializado is still False; Load then overrides the selection with the stored
            ' value.
            .SelectedIndex = 0
        End With

        With cbbPdfFelAgrupar
            .Items.Add(Fel.AgruparPDF.FechaDía)
            .Items.Add(Fel.AgruparPDF.FechaMes)
            .SelectedIndex = 0
        End With

        ' The rubro combos all draw from RubroProyecto.lista, each keyed by "id".
        With cbbRubroBoletaSueldo
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = RubroProyecto.lista
        End With

        With cbbRubroGasto
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = RubroProyecto.lista
        End With

        With cbbRubroHoja
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = RubroProyecto.lista
        End With

        With cbbRubroSalida
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = RubroProyecto.lista
        End With

        With cbbRubroFactura
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = RubroProyecto.lista
        End With

        With cbbRubroRetencion
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = RubroProyecto.lista
        End With

        With cbbListaPrecios
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = ListaPrecios.lista_combobox
        End With

        With cbbPersoneria
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = Sesion.personeriasRdon
        End With

        With cbbDiaLimite
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = Proyecto.diasLimiteDescuentos
        End With

        With cbbSerie
            ' Series are shown by their "serie" column rather than "nombre".
            .DisplayMember = "serie"
            .ValueMember = "id"
            .DataSource = SerieVenta.lista_combo_ventas
        End With
    End Sub

    ''' <summary>
    ''' Looks up an EditarEmpresa already registered for the session's company id. When
    ''' Utilidades.se_puede_abrir rejects it, a new one is created and registered, so later calls
    ''' find it again. Show and Focus bring whichever window it is to the front. Called from
    ''' dgvLista_CellDoubleClick.
    ''' </summary>
    Private Sub editar_empresa()
        Dim id As Integer = Sesion.empresa.id
        Dim hijo As EditarEmpresa = hijos_empresas.referencia(id)
        If Not Utilidades.se_puede_abrir(hijo) Then
            hijo = New EditarEmpresa(id)
            hijos_empresas.registrar(hijo)
        End If

        hijo.Show()
        hijo.Focus()
    End Sub

    ''' <summary>
    ''' The order matters: parameters are written and reloaded into the session before the company
    ''' is written and the default company reassigned. Any exception is shown in a message box and
    ''' the form stays open. Steps that already ran are not undone; for example, if p.update throws,
    ''' m has already been saved.
    ''' </summary>
    Protected Overrides Sub guardar()
        Try
            m.update()
            Sesion.recargarParametros()
            p.update()

            Sesion.asignar_empresa_default()
            Me.Close()
        Catch ex As System.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Cari and Ecofactura share groupEcofactura, while Digifact has its own group. Cari hides the
    ''' client field, disables the password, shows the second URL and grows the box to 185.
    ''' Ecofactura reverses all of that at height 130. For Digifact neither branch runs, so the
    ''' hidden Ecofactura controls keep whatever state they last had.
    ''' </summary>
    Private Sub actualizarCertificador()
        groupEcofactura.Visible = m.certificador = Fel.Certificadores.Ecofactura Or m.certificador = Fel.Certificadores.Cari
        groupDigifact.Visible = m.certificador = Fel.Certificadores.Digifact

        If m.certificador = Fel.Certificadores.Cari Then
            txtCliente.Visible = False
            labelCliente.Visible = False
            txtClave.Enabled = False
            txtUrl2.Visible = True
            labelUrl2.Visible = True

            groupEcofactura.Height = 185
        End If

        If m.certificador = Fel.Certificadores.Ecofactura Then
            txtCliente.Visible = True
            labelCliente.Visible = True
            txtClave.Enabled = True
            txtUrl2.Visible = False
            labelUrl2.Visible = False

            groupEcofactura.Height = 130
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Unlike most fields, the rate is copied only on Validated, that is, when focus leaves the box
    ''' after a valid entry, not on every keystroke.
    ''' </summary>
    Private Sub txtTasa_Validated(sender As Object, e As EventArgs) Handles txtTasa.Validated
        If inicializado Then
            m.tasa_dolares = txtTasa.Numero
            modificado = True
        End If
    End Sub

    Private Sub txtDecimalesPrecioUnitario_Validated(sender As Object, e As EventArgs) Handles txtDecimalesPrecioUnitario.Validated
        If inicializado Then
            m.decimales_precio_unitario_ventas = txtDecimalesPrecioUnitario.Numero
            modificado = True
        End If
    End Sub

    Private Sub chkExistencias_CheckedChanged(sender As Object, e As EventArgs) Handles chkExistencias.CheckedChanged
        If inicializado Then
            m.requerir_existencias_al_vender = chkExistencias.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkUltimo_CheckedChanged(sender As Object, e As EventArgs) Handles chkUltimo.CheckedChanged
        If inicializado Then
            m.costeo_ultima_compra = chkUltimo.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkUsarGruposCategorias_CheckedChanged(sender As Object, e As EventArgs) Handles chkUsarGruposCategorias.CheckedChanged
        If inicializado Then
            m.usar_grupos_categorias = chkUsarGruposCategorias.Checked
            modificado = True
        End If
    End Sub

    Private Sub cbbCampoEstandar_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCampoEstandar.SelectedIndexChanged
        If inicializado Then
            m.campo_estandar_agregar_productos = cbbCampoEstandar.SelectedItem
            modificado = True
        End If
    End Sub

    Private Sub cbbListaPrecios_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbListaPrecios.SelectedIndexChanged
        If inicializado Then
            ' The selected value goes through nz_integer before being stored, whereas the other
            ' combos assign SelectedValue directly.
            m.lista_precios_general = nz_integer(cbbListaPrecios.SelectedValue)
            modificado = True
        End If
    End Sub

    Private Sub chkDetalle_CheckedChanged(sender As Object, e As EventArgs) Handles chkDetalle.CheckedChanged
        If inicializado Then
            m.default_abierto = chkDetalle.Checked
            modificado = True
        End If
    End Sub

    Private Sub cbbVencimientos_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbVencimientos.SelectedIndexChanged
        If inicializado Then
            ' Stores the "dias" value of the selected row. This handler does not set modificado.
            m.vencimiento = cbbVencimientos.SelectedValue
        End If
    End Sub

    Private Sub chbTarjetaRegalo_CheckedChanged(sender As Object, e As EventArgs) Handles chbTarjetaRegalo.CheckedChanged
        If inicializado Then
            m.tarjeta_regalo = chbTarjetaRegalo.Checked
            modificado = True
        End If
    End Sub

    Private Sub chbMostrarAdministrativo_CheckedChanged(sender As Object, e As EventArgs) Handles chbMostrarAdministrativo.CheckedChanged
        If inicializado Then
            m.mostrar_administrativo_estados_financieros = chbMostrarAdministrativo.Checked
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Closes the related perfiles window if Utilidades allows it, then notifies the parent through
    ''' Cerrado.
    ''' </summary>
    Private Sub ParametrosGenerales_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_perfiles)
        RaiseEvent Cerrado()
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs)
        editar_empresa()
    End Sub


    Private Sub chkCliente_CheckedChanged(sender As Object, e As EventArgs) Handles chkCliente.CheckedChanged
        If inicializado Then
            m.requerir_cliente_en_ventas = chkCliente.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkRequerirProyecto_CheckedChanged(sender As Object, e As EventArgs) Handles chkRequerirProyecto.CheckedChanged
        If inicializado Then
            m.requerir_proyecto_en_ventas = chkRequerirProyecto.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkMostrarObservaciones_CheckedChanged(sender As Object, e As EventArgs) Handles chkMostrarObservaciones.CheckedChanged
        If inicializado Then
            m.mostrar_observaciones_en_lugar_de_detalles_en_ventas = chkMostrarObservaciones.Checked
            modificado = True
        End If
    End Sub

    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipo.SelectedIndexChanged
        If inicializado Then
            m.tipo_entrega = cbbTipo.SelectedValue
            modificado = True
        End If
    End Sub

    Private Sub cbbTipoDoc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipoDoc.SelectedIndexChanged
        If inicializado Then
            m.tipodoc_ventas = cbbTipoDoc.SelectedValue
            modificado = True
        End If
    End Sub

    Private Sub cbbOrigen_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbOrigen.SelectedIndexChanged
        If inicializado Then
            m.origen_venta = cbbOrigen.SelectedValue
            modificado = True
        End If
    End Sub

    Private Sub chbPreferirFactura_CheckedChanged(sender As Object, e As EventArgs) Handles chbPreferirFactura.CheckedChanged
        If inicializado Then
            m.preferir_nombre_factura = chbPreferirFactura.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkImprimirAsociados_CheckedChanged(sender As Object, e As EventArgs) Handles chkImprimirAsociados.CheckedChanged
        If inicializado Then
            m.imprimir_partidas_asociados_transaccion = chkImprimirAsociados.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkSucursal_CheckedChanged(sender As Object, e As EventArgs) Handles chkSucursal.CheckedChanged
        If inicializado Then
            m.es_sucursal = chkSucursal.Checked
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Also fires when btnBuscarDocs_Click fills the box, which is how a chosen folder reaches m.
    ''' </summary>
    Private Sub txtDocumentos_TextChanged(sender As Object, e As EventArgs) Handles txtDocumentos.TextChanged
        If inicializado Then
            m.carpeta_imagenes_documentos = txtDocumentos.Text
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Turning books off also clears and disables chkLibroEnCompras. Clearing it fires
    ''' chkLibroEnCompras_CheckedChanged, which sets m.libro_default_en_compras to False, so the
    ''' default can never stay on while books are inactive.
    ''' </summary>
    Private Sub chkActivarLibros_CheckedChanged(sender As Object, e As EventArgs) Handles chkActivarLibro.CheckedChanged
        If inicializado Then
            m.activar_libros = chkActivarLibro.Checked

            If chkActivarLibro.Checked Then
                chkLibroEnCompras.Enabled = True
            Else
                chkLibroEnCompras.Checked = False
                chkLibroEnCompras.Enabled = False
            End If

            modificado = True
        End If
    End Sub

    Private Sub chkLibroEnCompras_CheckedChanged(sender As Object, e As EventArgs) Handles chkLibroEnCompras.CheckedChanged
        If inicializado Then
            m.libro_default_en_compras = chkLibroEnCompras.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkLector_CheckedChanged(sender As Object, e As EventArgs) Handles chkLector.CheckedChanged
        If inicializado Then
            m.usar_lector = chkLector.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkRequerirProveedor_CheckedChanged(sender As Object, e As EventArgs) Handles chkRequerirProveedor.CheckedChanged
        If inicializado Then
            m.requerir_proveedor_en_compras_credito = chkRequerirProveedor.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkSurtirBodegasDetalleCompras_CheckedChanged(sender As Object, e As EventArgs) Handles chkSurtirBodegasDetalleCompras.CheckedChanged
        If inicializado Then
            m.surtir_bodegas_en_detalle_compras = chkSurtirBodegasDetalleCompras.Checked
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' The dialog is disposed by Using. A cancelled dialog leaves the current path unchanged.
    ''' </summary>
    Private Sub btnBuscarDocs_Click(sender As Object, e As EventArgs) Handles btnBuscarDocs.Click
        Using folder As New FolderBrowserDialog
            folder.Description = "Seleccione la carpeta para imágenes de documentos"
            If folder.ShowDialog = DialogResult.OK Then
                txtDocumentos.Text = folder.SelectedPath
            End If
        End Using
    End Sub


    ''' <summary>
    ''' The FEL credential and URL fields are stored trimmed, so leading or trailing spaces typed in
    ''' the boxes never reach m.
    ''' </summary>
    Private Sub txtFelAppToken_TextChanged(sender As Object, e As EventArgs) Handles txtFelAppToken.TextChanged
        If inicializado Then
            m.fel_app_token = txtFelAppToken.Text.Trim
            modificado = True
        End If
    End Sub

    Private Sub txtFelUrl_TextChanged(sender As Object, e As EventArgs) Handles txtFelUrl.TextChanged
        If inicializado Then
            m.fel_url = txtFelUrl.Text.Trim
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Writes the same fel_url as txtFelUrl; this is the box visible under the Cari layout.
    ''' </summary>
    Private Sub txtUrl2_TextChanged(sender As Object, e As EventArgs) Handles txtUrl2.TextChanged
        If inicializado Then
            m.fel_url = txtUrl2.Text.Trim
            modificado = True
        End If
    End Sub

    Private Sub cbbRegimenIsr_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbRegimenIsr.SelectedIndexChanged
        If inicializado Then
            m.regimen_isr = cbbRegimenIsr.SelectedValue
            modificado = True
        End If
    End Sub

    Private Sub cbbAfiliacionIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbAfiliacionIva.SelectedIndexChanged
        If inicializado Then
            m.afiliacion_iva = cbbAfiliacionIva.SelectedValue
            modificado = True
        End If
    End Sub

    Private Sub cbbLibroIVA_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbLibroIVA.SelectedIndexChanged
        If inicializado Then
            m.libro_iva_ventas = cbbLibroIVA.SelectedValue
            modificado = True
        End If
    End Sub

    Private Sub chkActivarVehiculos_CheckedChanged(sender As Object, e As EventArgs) Handles chkActivarVehiculos.CheckedChanged
        If inicializado Then
            m.activar_vehiculos = chkActivarVehiculos.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkPreciosDolares_CheckedChanged(sender As Object, e As EventArgs) Handles chkPreciosDolares.CheckedChanged
        If inicializado Then
            m.precios_en_dolares = chkPreciosDolares.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkRequerirDetalleContratosProyectos_CheckedChanged(sender As Object, e As EventArgs) Handles chkRequerirDetalleContratosProyectos.CheckedChanged
        If inicializado Then
            m.requerir_detalle_en_contratos_proyectos = chkRequerirDetalleContratosProyectos.Checked
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Stores the item's text and immediately re-runs actualizarCertificador, so the group boxes
    ''' switch as soon as the user picks another certificador.
    ''' </summary>
    Private Sub cbbCertificador_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCertificador.SelectedIndexChanged
        If inicializado Then
            m.certificador = cbbCertificador.SelectedItem.ToString
            modificado = True

            actualizarCertificador()
        End If
    End Sub

    Private Sub txtCliente_TextChanged(sender As Object, e As EventArgs) Handles txtCliente.TextChanged
        If inicializado Then
            m.fel_cliente = txtCliente.Text.Trim
            modificado = True
        End If
    End Sub

    Private Sub txtUsuario_TextChanged(sender As Object, e As EventArgs) Handles txtUsuario.TextChanged
        If inicializado Then
            m.fel_usuario = txtUsuario.Text.Trim
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Stored trimmed, like the other FEL credentials. Under the Cari layout this box is disabled,
    ''' but it keeps its stored value.
    ''' </summary>
    Private Sub txtclave_TextChanged(sender As Object, e As EventArgs) Handles txtClave.TextChanged
        If inicializado Then
            m.fel_clave = txtClave.Text.Trim
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Each rubro combo maps to its own field in m, storing the "id" of the selected RubroProyecto
    ''' row.
    ''' </summary>
    Private Sub cbbRubroBoletaSueldo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbRubroBoletaSueldo.SelectedIndexChanged
        If inicializado Then
            m.rubro_boletas_sueldos = cbbRubroBoletaSueldo.SelectedValue
            modificado = True
        End If
    End Sub

    Private Sub cbbRubroGasto_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbRubroGasto.SelectedIndexChanged
        If inicializado Then
            m.rubro_gastos = cbbRubroGasto.SelectedValue
            modificado = True
        End If
    End Sub
End Class
End Namespace
