' Edits one purchase order held in m, either building a new one with defaults or loading an
' existing one by id, and copies each control change back into m through event handlers that do
' nothing until the constructor sets inicializado. Saving validates m, inserts or updates it,
' recomputes its amount, raises OnActualizado and reloads an open lines window. Child windows for
' lines, supplier search, contact editing, purchase editing and purchase search are opened on
' demand, and they report back through their Actualizado or seleccionado events, which update m
' and the buttons. A purchase can be created from the order, attached from a search or detached,
' and while one is linked the void controls are locked. Reports are prepared into an inline slot
' and shown in a preview once rendering completes.
Imports DORSANIA.Dal.Pg

Namespace Gui
Public Class EditarOrdenCompra
    Inherits FormEdicion

    ''' <summary>
    ''' The order being edited; every handler reads or writes it, and the constructor always assigns
    ''' it through inicializar or cargarDatos before any handler can act.
    ''' </summary>
    Dim m As OrdenCompra
    ''' <summary>
    ''' Format used for the total; the constructor and the currency handler switch it to the dollar
    ''' pattern when the order is in dollars.
    ''' </summary>
    Dim formatoMoneda As String = Constantes.FMoneda
    ''' <summary>
    ''' Child windows are declared WithEvents so the Handles clauses below receive their Actualizado
    ''' and seleccionado events.
    ''' </summary>
    Private WithEvents f_lineas As EditarLineasOrdenCompra
    Private WithEvents f_contactos As Contactos
    Private WithEvents f_contacto As EditarContacto
    Private WithEvents f_compra As EditarCompra
    Private WithEvents f_buscar_compras As BusquedaCompras
    ''' <summary>
    ''' True until the first successful insert; it decides between insert and update and is passed
    ''' to titulo for the caption.
    ''' </summary>
    Private nuevoRegistro As Boolean
    ''' <summary>
    ''' Report slot filled by verReporte; its RenderCompleted event opens the preview.
    ''' </summary>
    Private WithEvents Impresion As New PerpetuumSoft.Reporting.Components.InlineReportSlot

    ''' <summary>
    ''' An id of Integer.MinValue means a new order; any other value loads that record.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        InitializeComponent()
        Me.Size = New Size(730, 625)
        Me.id = id

        nuevoRegistro = (id = Integer.MinValue)

        ' Combos are filled first so the SelectedIndex and SelectedValue assignments made while
        ' loading have items and a bound source to select from.
        cargarCbbs()
        txtTasa.decimales = Constantes.decimales_tasa
        txtTasa.Formato = Constantes.FMonedaTasa

        If nuevoRegistro Then
            inicializar()
        Else
            cargarDatos()
        End If

        ' Runs after m exists, so the total format matches the loaded or default currency.
        If m.es_dolarizada Then
            formatoMoneda = "$#,##0.00;($#,##0.00)"
        Else
            formatoMoneda = Constantes.FMoneda
        End If
        actualizarTotales()
        actualizarBotonesCompra()
        Me.Text = m.titulo(nuevoRegistro)
        Me.Icon = My.Resources.clientes
        ' Set only here; until now every change handler exits early, so filling the controls from
        ' m does not write values back into m.
        inicializado = True
    End Sub

    Private Sub inicializar()
        m = New OrdenCompra(Integer.MinValue)
        nuevoRegistro = True

        With m
            ' Filling txtNumero here fires TextChanged, which is ignored because inicializado is
            ' still False.
            .numero = OrdenCompra.siguiente_numero
            txtNumero.Text = .numero
            .fecha_emision = txtEmision.Fecha
            .concepto = txtObservaciones.Text

            ' Emission and operation dates come from the server clock, and the emission date is
            ' pushed back into its control.
            .fecha_emision = Servidor.fecha
            txtEmision.fecha = .fecha_emision
            .usuario = ConnString.usuario
            .fecha_operacion = Servidor.fecha
            .anulado = False

            ' Index 0 is the primary currency, matching es_dolarizada = False.
            cbbMoneda.SelectedIndex = 0
            .es_dolarizada = False
            Dim ambiente = New ParametroGeneral

            ' m.tasa is read back from txtTasa rather than taken from ambiente, so the order and
            ' the control hold the same value.
            txtTasa.numero = ambiente.tasa_dolares
            .tasa = txtTasa.numero

            .vence = 0
            ' Selects the Vencimiento entry whose dias is 0, matching m.vence.
            cbbVence.SelectedValue = 0
            txtEmision.Focus()
            Me.Text = m.titulo(nuevoRegistro)
        End With

    End Sub

    ''' <summary>
    ''' Loads the order by id and copies each field into its control; lines, duplicate and print are
    ''' enabled because the record already exists.
    ''' </summary>
    Private Sub cargarDatos()
        m = New OrdenCompra(id)
        With m
            'Generales
            chkAnulada.Checked = .anulado
            txtNumero.Text = .numero 'numero
            txtTasa.numero = .tasa 'tasa
            If .es_dolarizada Then 'moneda
                cbbMoneda.SelectedIndex = 1
            Else
                cbbMoneda.SelectedIndex = 0
            End If

            cbbVence.SelectedValue = .vence 'forma de pago

            txtTerminos.Text = .terminos_despacho 'terminos
            txtRefProyecto.Text = .referencia
            txtDireccionEntrega.Text = .direccion_entrega

            txtObservaciones.Text = .concepto
            ' The supplier reference is only read when a supplier is set; otherwise btnEditar
            ' stays disabled.
            If .proveedor > 0 Then
                lblProveedor.Text = .ref_proveedor.nombre_completo 'referencias
                btnEditar.Enabled = True
            End If
            txtNombreContacto.Text = .nombre_contacto_proveedor
            txtTelefonos.Text = .telefono_proveedor
            txtFechaCotizacionProveedor.fecha = .fecha_cotizacion_proveedor
            txtNumeroCotizacion.Text = .numero_cotizacion_proveedor

            ' Set here with the default format; the constructor's later actualizarTotales call
            ' reapplies it with formatoMoneda.
            labelTotal.moneda = m.total
            btnImprimir.Enabled = True

            lblCompra.Text = .numero_compra

            txtEmision.fecha = .fecha_emision
            txtAprobacion.fecha = .fecha_aprobacion
            txtEnvio.fecha = .fecha_envio
            txtRecepcion.fecha = .fecha_recepcion
            txtFinalizada.fecha = .fecha_finalizada
            txtAnulada.fecha = .fecha_anulada
            If m.es_dolarizada Then
                cbbMoneda.SelectedIndex = 1 'moneda
            Else
                cbbMoneda.SelectedIndex = 0 'moneda
            End If

            ' Locks the void controls when a purchase is linked and refreshes the purchase
            ' buttons.
            actualizarAnulado()
            btnGuardar.Enabled = False
            btnLineas.Enabled = True
            btnDuplicar.Enabled = True

        End With
    End Sub


    ''' <summary>
    ''' cbbMoneda index 0 is the primary currency and index 1 is dollars, which the currency handler
    ''' relies on. cbbVence is bound to Vencimiento.lista with dias as value, so SelectedValue is
    ''' the day count stored in m.vence.
    ''' </summary>
    Private Sub cargarCbbs()
        With cbbMoneda
            .Items.Add(Sesion.MonedaPrimaria.plural)
            .Items.Add("Dólares")
        End With

        Dim tabla As New DataView(Vencimiento.lista)
        With cbbVence
            .DataSource = tabla
            .DisplayMember = "nombre"
            .ValueMember = "dias"
        End With
    End Sub

    ''' <summary>
    ''' Three states: a voided order disables every purchase button even when linked; a linked order
    ''' (compra &gt; 0) allows edit, search and remove; an unlinked order allows create and search
    ''' only.
    ''' </summary>
    Private Sub actualizarBotonesCompra()
        If m.anulado Then
            btnCrear.Enabled = False
            btnEditarCompra.Enabled = False
            btnBuscarCompra.Enabled = False
            btnQuitar.Enabled = False
        ElseIf m.compra > 0 Then
            btnCrear.Enabled = False
            btnEditarCompra.Enabled = True
            btnBuscarCompra.Enabled = True
            btnQuitar.Enabled = True
        Else
            btnCrear.Enabled = True
            btnBuscarCompra.Enabled = True
            btnQuitar.Enabled = False
            btnEditarCompra.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The lines window gets m itself plus the MesAbierto.permitido result for the emission date; a
    ''' new window is built only when se_puede_abrir returns False for the current one.
    ''' </summary>
    Private Sub verLineas()
        If Not se_puede_abrir(f_lineas) Then
            f_lineas = New EditarLineasOrdenCompra(m, MesAbierto.permitido(m.fecha_emision))
        End If
        f_lineas.Show()
        f_lineas.Focus()
    End Sub


    Private Sub editarCompra()
        ' Integer.MinValue is the "no purchase" value, also written by btnQuitar_Click.
        If m.compra = Integer.MinValue Then Exit Sub
        If Not se_puede_abrir(f_compra) Then
            f_compra = New EditarCompra(m.compra)
        End If
        f_compra.Show()
        f_compra.Focus()
    End Sub

    ''' <summary>
    ''' A linked order cannot be voided nor have its void date edited.
    ''' </summary>
    Private Sub actualizarAnulado()
        If m.compra > 0 Then
            chkAnulada.Enabled = False
            txtAnulada.Enabled = False
        Else
            chkAnulada.Enabled = True
            txtAnulada.Enabled = True
        End If
        actualizarBotonesCompra()
    End Sub

    Private Sub actualizarTotales()
        ' The total uses formatoMoneda, so switching currency changes only how it is displayed.
        labelTotal.moneda(formatoMoneda) = m.total
        lblTotalLineas.numero = m.total_lineas
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure, which shows a message, focuses the
    ''' related control and returns False so guardar exits without saving.
    ''' </summary>
    Private Function comprobarDatos() As Boolean
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return False

        ElseIf m.proveedor = 0 Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "proveedor"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnBuscar.Focus()
            Return False

        ElseIf m.fecha_emision = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Return False

        End If

        Return True
    End Function

    ''' <summary>
    ''' A new order is inserted and its id copied, then the lines window opens so lines can be
    ''' added; an existing one is updated. In both cases the amount is recomputed and listeners
    ''' notified.
    ''' </summary>
    Protected Overrides Sub guardar()
        If Not comprobarDatos() Then Exit Sub

        Try
            If nuevoRegistro Then
                m.insert()
                id = m.id
                nuevoRegistro = False
                btnLineas.Enabled = True
                btnDuplicar.Enabled = True
                verLineas()
            Else
                m.update()
            End If
            m.actualizarMonto()
            OnActualizado(m.id)
            ' An open lines window is reloaded in this order: currency, columns, lines, subtotal,
            ' then total.
            If Not IsNothing(f_lineas) AndAlso Not f_lineas.IsDisposed Then
                With f_lineas
                    .actualizarMoneda()
                    .crear_columnas()
                    .cargar_lineas()
                    .calcular_subtotal()
                    .actualizar_total()
                End With
            End If
            Me.Text = m.titulo(nuevoRegistro)
            btnImprimir.Enabled = True
            actualizarBotonesCompra()

            reset(btnLineas)
        Catch ex2 As MesCerradoException
            MessageBox.Show(ex2.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("El número ya existe, por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            txtNumero.SelectAll()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Text changes update m and the caption on every keystroke once the form is initialized.
    ''' </summary>
    Private Sub txtNumero_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNumero.TextChanged
        If Not inicializado Then Exit Sub
        With m
            .numero = txtNumero.Text
            Me.Text = .titulo(nuevoRegistro)
        End With
    End Sub

    ''' <summary>
    ''' Date fields copy into m on Validated, when focus leaves the control, rather than on each
    ''' keystroke.
    ''' </summary>
    Private Sub txtEmision_Validated(sender As Object, e As System.EventArgs) Handles txtEmision.Validated
        If Not inicializado Then Exit Sub
        m.fecha_emision = txtEmision.Fecha
    End Sub

    Private Sub txtFechaCotizacion_proveedor_Validated(sender As Object, e As System.EventArgs) Handles txtFechaCotizacionProveedor.Validated
        If Not inicializado Then Exit Sub
        m.fecha_cotizacion_proveedor = txtFechaCotizacionProveedor.Fecha
    End Sub

    Private Sub txtObservaciones_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtObservaciones.TextChanged
        If Not inicializado Then Exit Sub
        m.concepto = txtObservaciones.Text
    End Sub

    ''' <summary>
    ''' Checking the box stamps m.fecha_anulada with the server date and shows it; unchecking clears
    ''' the control.
    ''' </summary>
    Private Sub chkAnulada_CheckedChanged(sender As Object, e As EventArgs) Handles chkAnulada.CheckedChanged
        If Not inicializado Then Exit Sub
        m.anulado = chkAnulada.Checked
        If m.anulado Then
            m.fecha_anulada = Servidor.fecha
            txtAnulada.fecha = m.fecha_anulada
        Else
            txtAnulada.fecha = Nothing
            txtAnulada.Text = ""
        End If
        actualizarAnulado()
    End Sub

    Private Sub txtAnulada_Validated(sender As Object, e As EventArgs) Handles txtAnulada.Validated
        If Not inicializado Then Exit Sub
        m.fecha_anulada = txtAnulada.Fecha
    End Sub

    Private Sub btnGuardar_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Closing this form also closes the lines, contact, contacts and purchase windows opened from
    ''' it.
    ''' </summary>
    Private Sub EditarOrdenCompra_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        cerrar_si_se_puede(f_lineas)
        cerrar_si_se_puede(f_contacto)
        cerrar_si_se_puede(f_contactos)
        cerrar_si_se_puede(f_compra)
    End Sub

    Private Sub BtnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        verLineas()
    End Sub

    Private Sub EditarOrdenCompra_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the lines and Ctrl+P prints, each only when its button is enabled.
        If e.KeyCode = Keys.F1 Then
            If btnLineas.Enabled Then verLineas()
        ElseIf e.KeyCode = Keys.P AndAlso e.Control AndAlso btnImprimir.Enabled Then
            verReporte()
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        verReporte()
    End Sub

    Private Sub btnBuscar_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscar.Click
        If Not se_puede_abrir(f_contactos) Then
            ' Opens the contacts list in selection mode for suppliers; its Actualizado event
            ' arrives in proveedorSeleccionado.
            f_contactos = New Contactos(True, Contactos.tipoContacto.Proveedores)
        End If
        f_contactos.Owner = Me
        f_contactos.Show()
        f_contactos.Focus()
    End Sub

    Private Sub btnBuscarCompra_Click(sender As Object, e As EventArgs) Handles btnBuscarCompra.Click
        If Not se_puede_abrir(f_buscar_compras) Then
            ' The chosen purchase arrives in busquedaCompras through the seleccionado event.
            f_buscar_compras = New BusquedaCompras(False, False, True)
        End If
        f_buscar_compras.Owner = Me
        f_buscar_compras.Show()
        f_buscar_compras.Focus()
    End Sub

    Private Sub btnEditar_Click(sender As System.Object, e As System.EventArgs) Handles btnEditar.Click
        If m.proveedor = Integer.MinValue Then Exit Sub
        If Not se_puede_abrir(f_contacto) Then
            f_contacto = New EditarContacto(m.proveedor, "")
        End If
        f_contacto.Show()
        f_contacto.Focus()
    End Sub

    ''' <summary>
    ''' Creating a purchase requires a supplier, a nonzero lines total and no purchase already using
    ''' the order's number; each failed check shows a message and stops.
    ''' </summary>
    Private Sub btnCrear_Click(sender As Object, e As EventArgs) Handles btnCrear.Click
        If IsNothing(m.ref_proveedor) Then
            MessageBox.Show("Debe asociar un proveedor a la orden de compra.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If m.total_lineas = 0 Then
            MessageBox.Show("Antes de crear la compra, agregue productos a la orden de compra.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If Compra.existe_por_numero(m.numero) Then
            MessageBox.Show($"Ya existe una compra con el número {m.numero}.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The new purchase is linked, the link saved at once with update, the amount recomputed,
        ' then the purchase editor is opened.
        Dim nuevaCompra = m.crearCompra()
        m.compra = nuevaCompra.id
        lblCompra.Text = nuevaCompra.numero_completo
        m.update()
        m.actualizarMonto()
        actualizarAnulado()
        OnActualizado(m.id)
        editarCompra()
    End Sub

    Private Sub btnEditarCompra_Click(sender As Object, e As EventArgs) Handles btnEditarCompra.Click
        editarCompra()
    End Sub

    Private Sub txtNombreContacto_TextChanged(sender As Object, e As EventArgs) Handles txtNombreContacto.TextChanged
        If Not inicializado Then Exit Sub
        m.nombre_contacto_proveedor = txtNombreContacto.Text
    End Sub

    Private Sub cbbMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbMoneda.SelectedIndexChanged
        If Not inicializado Then Exit Sub
        ' Index 1 means dollars; the total is redrawn with the matching format.
        m.es_dolarizada = cbbMoneda.SelectedIndex = 1
        If m.es_dolarizada Then
            formatoMoneda = "$#,##0.00;($#,##0.00)"
        Else
            formatoMoneda = Constantes.FMoneda
        End If
        actualizarTotales()
    End Sub

    Private Sub txtTasa_Validated(sender As Object, e As EventArgs) Handles txtTasa.Validated
        If Not inicializado Then Exit Sub
        ' The rate is stored on Validated and the totals are redrawn.
        m.tasa = txtTasa.Numero()
        actualizarTotales()
    End Sub

    Private Sub cbbVence_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbVence.SelectedIndexChanged
        If Not inicializado Then Exit Sub
        ' SelectedValue is the dias column of the bound Vencimiento row.
        m.vence = CInt(cbbVence.SelectedValue)
    End Sub

    Private Sub txtTerminos_TextChanged(sender As Object, e As EventArgs) Handles txtTerminos.TextChanged
        If Not inicializado Then Exit Sub
        ' These text fields are stored trimmed.
        m.terminos_despacho = txtTerminos.Text.Trim
    End Sub

    Private Sub txtRefProyecto_TextChanged(sender As Object, e As EventArgs) Handles txtRefProyecto.TextChanged
        If Not inicializado Then Exit Sub
        m.referencia = txtRefProyecto.Text.Trim
    End Sub

    Private Sub txtDireccionEntrega_TextChanged(sender As Object, e As EventArgs) Handles txtDireccionEntrega.TextChanged
        If Not inicializado Then Exit Sub
        m.direccion_entrega = txtDireccionEntrega.Text.Trim
    End Sub

    Private Sub txtTelefonos_TextChanged(sender As Object, e As EventArgs) Handles txtTelefonos.TextChanged
        If Not inicializado Then Exit Sub
        m.telefono_proveedor = txtTelefonos.Text.Trim
    End Sub

    Private Sub txtNumeroCotizacion_TextChanged(sender As Object, e As EventArgs) Handles txtNumeroCotizacion.TextChanged
        If Not inicializado Then Exit Sub
        m.numero_cotizacion_proveedor = txtNumeroCotizacion.Text.Trim
    End Sub

    Private Sub txtAprobacion_Validated(sender As Object, e As EventArgs) Handles txtAprobacion.Validated
        If Not inicializado Then Exit Sub
        m.fecha_aprobacion = txtAprobacion.Fecha
    End Sub

    Private Sub txtEnvio_Validated(sender As Object, e As EventArgs) Handles txtEnvio.Validated
        If Not inicializado Then Exit Sub
        m.fecha_envio = txtEnvio.Fecha
    End Sub

    Private Sub txtRecepcion_Validated(sender As Object, e As EventArgs) Handles txtRecepcion.Validated
        If Not inicializado Then Exit Sub
        m.fecha_recepcion = txtRecepcion.Fecha
    End Sub

    Private Sub txtFinalizada_Validated(sender As Object, e As EventArgs) Handles txtFinalizada.Validated
        If Not inicializado Then Exit Sub
        m.fecha_finalizada = txtFinalizada.Fecha
    End Sub

    ''' <summary>
    ''' Removes the link in the database, resets m.compra to the Integer.MinValue value, clears the
    ''' label and re-enables the void controls.
    ''' </summary>
    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        OrdenCompra.quitar_asociacion_compra(m.id)
        m.compra = Integer.MinValue
        lblCompra.Text = ""
        actualizarAnulado()
    End Sub

    ''' <summary>
    ''' The copy is not opened here; OnActualizado with the new id lets listeners refresh, and a
    ''' closed-month error is reported instead.
    ''' </summary>
    Private Sub btnDuplicar_Click(sender As Object, e As EventArgs) Handles btnDuplicar.Click
        Try
            Dim nuevo = m.duplicar
            MessageBox.Show($"Se duplicó esta orden de compra con el nuevo número {nuevo.numero}. Puede verla desde la pantalla Operación.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            OnActualizado(nuevo.id)
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the lines window: recomputes the amount, redraws totals and notifies listeners.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado
        m.actualizarMonto()
        actualizarTotales()
        OnActualizado(m.id)
    End Sub

    ''' <summary>
    ''' Raised by both the supplier search and the contact editor. The contact name is always
    ''' replaced, but the delivery address is filled only when empty so a typed address is kept.
    ''' modificado marks unsaved changes.
    ''' </summary>
    Sub proveedorSeleccionado(id As Object) Handles f_contactos.Actualizado, f_contacto.Actualizado
        m.proveedor = id
        With m.ref_proveedor
            lblProveedor.Text = .nombre_completo
            txtNombreContacto.Text = .nombre_persona
            If String.IsNullOrEmpty(txtDireccionEntrega.Text) Then
                txtDireccionEntrega.Text = .direccion_completa_envio
            End If
        End With

        txtNombreContacto.Focus()
        txtNombreContacto.SelectAll()
        btnEditar.Enabled = True
        modificado = True
    End Sub


    Sub compraActualizada() Handles f_compra.Actualizado
        ' Refreshed from m.numero_compra after the purchase editor reports a change.
        lblCompra.Text = m.numero_compra
        actualizarBotonesCompra()
        actualizarAnulado()
        OnActualizado(m.id)
    End Sub


    ''' <summary>
    ''' Links the selected purchase and saves the link immediately with update(True); the label
    ''' shows the purchase's full number loaded from Compra.
    ''' </summary>
    Public Sub busquedaCompras(id As Object) Handles f_buscar_compras.seleccionado
        Dim compra = New Compra(id)
        m.compra = id
        m.update(True)
        lblCompra.Text = compra.numero_completo
        actualizarAnulado()
    End Sub

    Private Sub verReporte()
        Cursor = Cursors.WaitCursor
        Try
            ' Prepares the report with m.impresion under "ordenes_compra"; once Prepare finishes
            ' rendering, RenderCompleted opens the preview. The cursor is reset on both the
            ' success and error paths.
            Formato.preparar(ReportManager1, Impresion, m.impresion, "ordenes_compra")
            Impresion.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub Impresion_RenderCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles Impresion.RenderCompleted
        Dim frm_preview As New PreviewReport(Impresion)
        frm_preview.Icon = My.Resources.reportes
        ' The preview's Export action is routed to exportar_excel.
        AddHandler frm_preview.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        frm_preview.Show(Me)
    End Sub

    Private Sub exportar_excel(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        ' Handled = True suppresses the viewer's own export so the "Datos" source is exported
        ' through Sesion.exportar_reporte instead.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources.Item("Datos"), "Orden Compra")
    End Sub

End Class
End Namespace
