' Edits one quotation, held in m. The constructor fills the combos, then either builds a new
' quotation from the general parameters or loads a saved one, and only then sets inicializado so
' the control handlers start copying edits back into m. Child forms for lines, budget, sheets,
' sales, contacts, projects and warehouses are kept in fields and reused while they are open. Each
' is closed when this form closes. Actualizado events from several of them refresh the totals,
' client, project and sale labels. Saving inserts or updates m. A saved quotation can then create
' a linked sale or warehouse movement, be duplicated, or be printed through a report whose
' parameters come from m.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports Npgsql
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.DOM
Imports PerpetuumSoft.Reporting.Windows.Forms
Imports ExcelLibrary

Namespace Gui
Public Class EditarCotizacion
    Inherits FormEdicion


    ''' <summary>
    ''' The quotation being edited, created in inicializar or cargarDatos. It is passed to the
    ''' lines, budget and sheets editors, so their changes and this form's work act on the same
    ''' object.
    ''' </summary>
    Private m As Cotizacion
    ''' <summary>
    ''' Number format for the total labels and the money report parameters; it switches between a
    ''' dollar pattern and Constantes.FMoneda whenever es_dolarizada changes.
    ''' </summary>
    Private formatoMoneda As String = Constantes.FMoneda

#Disable Warning IDE1006 ' Estilos de nombres
    ''' <summary>
    ''' Lines editor; its Actualizado event recalculates the totals here, and guardar reloads it
    ''' after a save.
    ''' </summary>
    Private WithEvents f_lineas As EditarLineasCotizacion
#Enable Warning IDE1006 ' Estilos de nombres
    Private WithEvents f_contactos As Contactos
    Private WithEvents f_proyectos As BusquedaProyectos
    Private WithEvents f_contacto As EditarContacto
    Private WithEvents f_proyecto As EditarProyecto
#Disable Warning IDE1006 ' Estilos de nombres
    Private WithEvents f_venta As EditarVentaOperacion
#Enable Warning IDE1006 ' Estilos de nombres
    Private WithEvents f_bodegas As SeleccionarOrigenDestino
    Private WithEvents f_presupuesto As EditarLineasCotizacionPresupuesto
    Private WithEvents f_hojas As EditarHojasCotizacion

    ''' <summary>
    ''' Not declared WithEvents because no event of theirs is handled; these forms are only shown
    ''' and later closed.
    ''' </summary>
    Private f_faltantes As EditarCotizacionFaltanMovimiento
    Private f_movimiento As EditarMovimientoBodega

#Disable Warning IDE1006 ' Estilos de nombres
    ''' <summary>
    ''' Report slot that is recreated on each print; its GetReportParameter and RenderCompleted
    ''' events fill the parameters and open the preview.
    ''' </summary>
    Private WithEvents Impresion As InlineReportSlot
#Enable Warning IDE1006 ' Estilos de nombres


    ''' <summary>
    ''' Integer.MinValue means "no id" and opens the form for a new quotation; any other value loads
    ''' that quotation.
    ''' </summary>
    Sub New(Optional ByVal id As Integer = Integer.MinValue)

        MyBase.New()

        InitializeComponent()
        Me.Size = New Size(935, 655)

        labelValidez.Text = Sesion.labelText(labelValidez)
        labelReferencia.Text = Sesion.labelText(labelReferencia)
        lblDescripcion.Text = Sesion.labelText(lblDescripcion)
        labelObservacionesEntrega.Text = Sesion.labelText(labelObservacionesEntrega)

        Me.id = id
        ' cargarCbbs passes this flag to SerieVenta.combo, so it must be set before the combos
        ' load.
        Me.nuevo_registro = (id = Integer.MinValue)

        ' cargarCbbs throws when no quotation series exists. The form then closes before m is
        ' created, so nothing below runs.
        Try
            cargarCbbs()
        Catch ex As Exception
            Me.Close()
            Exit Sub
        End Try

        Me.txtTasa.decimales = Constantes.decimales_tasa
        Me.txtTasa.Formato = Constantes.FMonedaTasa

        ' Both branches set controls while inicializado is still False, so the change handlers
        ' ignore those assignments and m keeps the values set by these methods.
        If Me.nuevo_registro Then
            Me.inicializar()
        Else
            Me.cargarDatos()
        End If

        ' Setting cbbMoneda during loading never reaches its handler, so the currency format is
        ' chosen here from the new or loaded quotation.
        If Me.m.es_dolarizada Then
            Me.formatoMoneda = "$#,##0.00;($#,##0.00)"
        Else
            Me.formatoMoneda = Constantes.FMoneda
        End If

        ' Runs after cargarDatos and replaces the unformatted amounts it put in the total labels
        ' with amounts in formatoMoneda.
        Me.actualizarTotales()

        Me.Text = Me.m.ToString(Me.nuevo_registro)
        Me.Icon = My.Resources.clientes

        ' From here on every control handler writes its value into m.
        Me.inicializado = True
    End Sub

    Private Sub EditarCotizacion_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Covers the case where the constructor closed the form after cargarCbbs failed.
        If IsNothing(Me) Or Me.IsDisposed Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds a new quotation from the selected series and the general parameters, and echoes each
    ''' value into its control.
    ''' </summary>
    Private Sub inicializar()
        Me.m = New Cotizacion

        Me.nuevo_registro = True

        Dim pg As ParametroGeneral = Sesion.parametros

        With Me.m
            ' The series combo already has a selection from cargarCbbs; its value decides the next
            ' number returned by Cotizacion.siguiente.
            .serie = Me.cbbSerie.SelectedValue.ToString
            .numero = Cotizacion.siguiente(.serie)
            Me.txtNumero.Text = .numero

            ' fecha_emision is assigned again from Servidor.fecha a few lines below. A new
            ' quotation therefore ends up dated with the server date, which is also written into
            ' the date box.
            .fecha_emision = Me.txtFecha.Fecha
            .concepto = Cotizacion.ultimoConcepto(.serie)
            Me.txtDescripcion.Text = .concepto

            .fecha_emision = Servidor.fecha
            Me.txtFecha.set_fecha(.fecha_emision)

            .usuario = ConnString.usuario
            .fecha_operacion = Servidor.fecha

            ' The delivery type defaults to whatever the delivery combo shows first.
            .entrega = Me.cbbEntrega.SelectedValue

            ' Pushes the new quotation's own vendedor value into the combo rather than reading it
            ' from the combo.
            Me.cbbVendedor.SelectedValue = .vendedor

            ' Index 0 is the primary currency, added first in cargarCbbs; index 1 is dollars.
            Me.cbbMoneda.SelectedIndex = 0
            .es_dolarizada = False
            Me.txtTasa.set_numero(pg.tasa_dolares)
            ' Read back from the box, so m holds the rate exactly as the box stores it.
            .tasa = Me.txtTasa.numero
            Me.chkImprimirTasa.Checked = True
            .imprimir_tasa = True

            ' The seven budget values for a new quotation are copied from the general parameters.
            .presupuesto_envio = pg.presupuesto_cotizacion_envio
            .presupuesto_aduanales = pg.presupuesto_cotizacion_aduanales
            .presupuesto_arancel = pg.presupuesto_cotizacion_arancel
            .presupuesto_cop = pg.presupuesto_cotizacion_cop
            .presupuesto_descuento = pg.presupuesto_cotizacion_descuento
            .presupuesto_iva = pg.presupuesto_cotizacion_iva
            .presupuesto_margen = pg.presupuesto_cotizacion_margen

        End With

        Me.txtNumero.Focus()
        Me.txtNumero.SelectAll()

        ' The description box and concepto both end up empty for a new quotation.
        Me.txtDescripcion.Clear()
        Me.m.concepto = String.Empty

        Me.Text = Me.m.ToString(Me.nuevo_registro)
    End Sub

    ''' <summary>
    ''' Loads the quotation with this id and fills every control from it. The lines, budget and
    ''' sheets buttons are enabled because a saved quotation exists.
    ''' </summary>
    Private Sub cargarDatos()
        Me.m = New Cotizacion(Me.id)

        Me.btnLineas.Enabled = True
        Me.btnPresupuesto.Enabled = True

        Me.btnHojas.Enabled = True

        ' Saving starts disabled for a loaded quotation.
        Me.btnGuardar.Enabled = False

        With Me.m
            Me.txtNumero.Text = .numero
            Me.txtFecha.set_fecha(.fecha_emision)

            Me.txtFechaEntrega.set_fecha(.fecha_entrega)
            Me.txtFechaCosteada.set_fecha(.fecha_costeada)
            Me.txtFechaEnviada.set_fecha(.fecha_enviada)
            Me.txtFechaAprobada.set_fecha(.fecha_aprobada)
            Me.txtFechaRechazada.set_fecha(.fecha_rechazada)
            Me.txtFechaAnulada.set_fecha(.fecha_anulada)

            Me.txtNotas.Text = .notas

            Me.txtDescripcion.Text = .concepto

            ' A client id below zero means no client, so the label and the edit button keep their
            ' designer state.
            If .cliente >= 0 Then
                Me.lblCliente.Text = .ref_cliente.nombre_completo
                Me.btnEditar.Enabled = True
            End If

            ' Project and sale ids count as present only when they are greater than zero.
            If .proyecto > 0 Then
                Me.btnEditarProyecto.Enabled = True
                Me.btnQuitarProyecto.Enabled = True
                Me.lblProyecto.Text = .ref_proyecto.codigo_y_nombre
            End If

            Me.labelSubtotal.moneda = Me.m.subtotal
            Me.labelDescuento.moneda = Me.m.total_descuento
            Me.labelTotal.moneda = Me.m.subtotal - Me.m.total_descuento

        End With

        Me.cbbEntrega.SelectedValue = Me.m.entrega

        Me.btnImprimir.Enabled = True

        Me.lblVenta.Text = Me.m.numero_venta

        Me.cbbVendedor.SelectedValue = Me.m.vendedor
        Me.txtDirigida.Text = Me.m.dirigida_a

        ' Assigning the series here does not regenerate the number, because inicializado is still
        ' False.
        Me.cbbSerie.SelectedValue = Me.m.serie

        Me.txtTasa.set_numero(Me.m.tasa)
        Me.chkImprimirTasa.Checked = Me.m.imprimir_tasa

        Me.txtReferencia.Text = Me.m.referencia
        Me.txtObservacionesEntrega.Text = Me.m.observaciones_entrega

        Me.txtValidez.Text = Me.m.validez

        If Me.m.venta > 0 Then
            Me.btnEditarVenta.Enabled = True
        End If

        If Me.m.es_dolarizada Then
            Me.cbbMoneda.SelectedIndex = 1
        Else
            Me.cbbMoneda.SelectedIndex = 0
        End If

        ' Sets the annul-date and sale-button states and, through actualizarCrear, the create-menu
        ' items.
        Me.actualizarAnulado()
    End Sub

    ''' <summary>
    ''' Binds the series, delivery type and salesperson combos, then adds the two currency entries;
    ''' their order fixes index 1 as dollars.
    ''' </summary>
    Private Sub cargarCbbs()
        With Me.cbbSerie
            ' The series list depends on nuevo_registro, which is why the constructor sets that
            ' flag first.
            .DataSource = SerieVenta.combo(TiposDocumento.Cotizacion, Me.nuevo_registro)
            .DisplayMember = "serie"
            .ValueMember = "serie"
        End With

        With Me.cbbEntrega
            .DataSource = TipoEntrega.lista
            .DisplayMember = "nombre"
            .ValueMember = "nombre"
        End With

        With Me.cbbVendedor
            .DataSource = Vendedor.lista
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With Me.cbbMoneda
            .Items.Add(Sesion.MonedaPrimaria.plural)
            .Items.Add("Dólares")
        End With

        Dim lista = SerieVenta.combo(TiposDocumento.Cotizacion, Me.nuevo_registro)

        ' Without a series a quotation cannot be numbered. The user is told where to add one, and
        ' the exception makes the constructor close the form.
        If lista.Count = 0 Then
            MessageBox.Show("Para crear cotizaciones debe agregar una serie en Operación -> Mantenimiento -> Series de Ventas",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Throw New Exception
        End If

    End Sub

    ''' <summary>
    ''' Reuses the open lines editor unless se_puede_abrir returns False, in which case a new one is
    ''' created on m. The second argument is MesAbierto.permitido for the emission date.
    ''' </summary>
    Private Sub verLineas()
        If Not se_puede_abrir(f_lineas) Then
            f_lineas = New EditarLineasCotizacion(Me.m, MesAbierto.permitido(Me.m.fecha_emision))
        End If

        f_lineas.Show()
        f_lineas.Focus()
    End Sub

    Private Sub verPresupuesto()
        If Not se_puede_abrir(f_presupuesto) Then
            f_presupuesto = New EditarLineasCotizacionPresupuesto(Me.m, MesAbierto.permitido(Me.m.fecha_emision))
        End If

        f_presupuesto.Show()
        f_presupuesto.Focus()
    End Sub

    Private Sub verHojas()
        If Not se_puede_abrir(f_hojas) Then
            ' The sheets editor gets True as its second argument, unlike the lines and budget
            ' editors, which get the month check.
            f_hojas = New EditarHojasCotizacion(Me.m, True)
        End If

        f_hojas.Show()
        f_hojas.Focus()
    End Sub

    Private Sub editarVenta()
        ' Integer.MinValue means no linked sale, and then nothing opens.
        If Me.m.venta <> Integer.MinValue Then
            If Not se_puede_abrir(Me.f_venta) Then
                Me.f_venta = New EditarVentaOperacion(Me.m.venta, False)
            End If

            f_venta.Show()
            f_venta.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The selector's Seleccion event is handled by bodegasSeleccionadas, which continues creating
    ''' the movement.
    ''' </summary>
    Private Sub seleccionarBodega()
        If Not se_puede_abrir(Me.f_bodegas) Then
            Me.f_bodegas = New SeleccionarOrigenDestino
        End If

        f_bodegas.Show()
        f_bodegas.Focus()
    End Sub

    ''' <summary>
    ''' A quotation linked to a sale cannot have its annul date edited, and an annulled one cannot
    ''' open its sale.
    ''' </summary>
    Private Sub actualizarAnulado()
        With Me.m
            If .venta > 0 Then
                Me.txtFechaAnulada.Enabled = False
            Else
                Me.txtFechaAnulada.Enabled = True

            End If

            If .anulado Then
                Me.btnEditarVenta.Enabled = False
            Else
                Me.btnEditarVenta.Enabled = True
            End If

            Me.actualizarCrear()

        End With
    End Sub

    ''' <summary>
    ''' Asks m to recompute its amounts, then shows them in the current currency, with the subtotal
    ''' label showing the amount plus the discount. For example, an amount of 900 with a discount of
    ''' 100 shows subtotal 1,000, discount 100 and total 900.
    ''' </summary>
    Private Sub actualizarTotales()

        Me.m.actualizarMonto()

        Dim descuento As Decimal = Me.m.total_descuento

        Dim monto As Decimal

        ' Dollar quotations show monto_dolares; all others show monto.
        If Me.m.es_dolarizada Then
            monto = Me.m.monto_dolares
        Else
            monto = Me.m.monto
        End If

        Me.labelSubtotal.moneda(Me.formatoMoneda) = monto + descuento
        Me.labelDescuento.moneda(Me.formatoMoneda) = descuento
        Me.labelTotal.moneda(Me.formatoMoneda) = monto

        ' Passes this quotation's id to OnActualizado after every recalculation.
        OnActualizado(m.id)

    End Sub

    ''' <summary>
    ''' A sale can be created only from a saved, non-annulled quotation that has no sale yet. A
    ''' warehouse movement only needs the quotation saved and not annulled, so it stays available
    ''' after a sale exists.
    ''' </summary>
    Private Sub actualizarCrear()
        Dim activado As Boolean = True
        If Me.m.venta > 0 Then
            activado = False
        End If
        If Me.m.anulado Then
            activado = False
        End If
        If Me.nuevo_registro Then
            activado = False
        End If

        Me.VentaToolStripMenuItem.Enabled = activado

        activado = True
        If Me.m.anulado Then
            activado = False
        End If
        If Me.nuevo_registro Then
            activado = False
        End If

        Me.MovimientoDeBodegaToolStripMenuItem.Enabled = activado

    End Sub

    ''' <summary>
    ''' Checks the number, client, emission date and delivery date in that order. It stops at the
    ''' first failure, focuses the matching control and returns False.
    ''' </summary>
    Private Function comprobarDatos() As Boolean
        If String.IsNullOrEmpty(Me.m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtNumero.Focus()
            Return False

        ElseIf Me.m.cliente < 0 Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Cliente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.btnBuscar.Focus()
            Return False

        ElseIf Me.m.fecha_emision = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtFecha.Focus()
            Return False

        ElseIf Me.m.fecha_entrega <> Nothing And Me.m.fecha_entrega < Me.m.fecha_emision Then
            MessageBox.Show("La fecha de entrega debe ser igual o posterior a la fecha de emisión.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtFechaEntrega.Focus()
            Return False

        End If

        Return True
    End Function

    ''' <summary>
    ''' Saves m after validation, inserting a new quotation or updating a saved one. Month-closed,
    ''' month-not-created and duplicate-number errors are reported; other exceptions are not caught
    ''' here.
    ''' </summary>
    Protected Overrides Sub guardar()
        If Me.comprobarDatos Then
            Try
                If Me.nuevo_registro Then
                    ' The stored name is copied from the client on every save, and a new
                    ' quotation's accounting date is its emission date.
                    Me.m.nombre = Me.m.ref_cliente.nombre_completo
                    Me.m.fecha_contable = Me.m.fecha_emision
                    Me.m.insert()
                    ' The id comes from the insert. Clearing nuevo_registro makes later saves
                    ' update instead of insert, and unlocks the editors and the create menus.
                    Me.id = Me.m.id
                    Me.nuevo_registro = False
                    Me.btnLineas.Enabled = True
                    Me.btnPresupuesto.Enabled = True
                    Me.btnEditarVenta.Enabled = True
                    Me.btnHojas.Enabled = True
                    Me.Text = Me.m.ToString(Me.nuevo_registro)
                    Me.btnImprimir.Enabled = True
                    Me.reset(Me.btnLineas)
                    Me.actualizarCrear()

                Else
                    Me.m.nombre = Me.m.ref_cliente.nombre_completo
                    Me.m.update()
                    Me.Text = Me.m.ToString(Me.nuevo_registro)
                    Me.btnImprimir.Enabled = True
                    Me.reset(Me.btnLineas)
                End If

                OnActualizado(m.id)

                ' An open lines editor is rebuilt in this order: currency, columns, lines, prices,
                ' subtotal, total. It then reflects the saved currency and rate.
                If Not IsNothing(Me.f_lineas) AndAlso Not Me.f_lineas.IsDisposed Then
                    With Me.f_lineas
                        .actualizarMoneda()
                        .crear_columnas()
                        .cargar_lineas()
                        .cargar_precio()
                        .calcular_subtotal()
                        .actualizar_total()
                    End With
                End If

            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Catch ex As MesNoCreadoException
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Catch ex As LlaveDuplicadaException
                MessageBox.Show("El número ya existe, por favor ingrese uno nuevo.",
                                    Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.txtNumero.Focus()
                Me.txtNumero.SelectAll()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Also keeps the window title in step with the number.
    ''' </summary>
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            Me.m.numero = Me.txtNumero.Text
            Me.Text = Me.m.ToString(Me.nuevo_registro)
        End If
    End Sub

    Private Sub txtFecha_Validated(sender As Object, e As EventArgs) Handles txtFecha.Validated
        If inicializado Then
            Me.m.fecha_emision = Me.txtFecha.Fecha
        End If
    End Sub

    Private Sub txtFechaCosteada_Validated(sender As Object, e As EventArgs) Handles txtFechaCosteada.Validated
        If inicializado Then
            Me.m.fecha_costeada = Me.txtFechaCosteada.Fecha
        End If
    End Sub

    Private Sub txtFechaEnviada_Validated(sender As Object, e As EventArgs) Handles txtFechaEnviada.Validated
        If inicializado Then
            Me.m.fecha_enviada = Me.txtFechaEnviada.Fecha
        End If
    End Sub

    Private Sub txtFechaAprobada_Validated(sender As Object, e As EventArgs) Handles txtFechaAprobada.Validated
        If inicializado Then
            Me.m.fecha_aprobada = Me.txtFechaAprobada.Fecha
        End If
    End Sub

    Private Sub txtFechaRechazada_Validated(sender As Object, e As EventArgs) Handles txtFechaRechazada.Validated
        If inicializado Then
            Me.m.fecha_rechazada = Me.txtFechaRechazada.Fecha
        End If
    End Sub

    ''' <summary>
    ''' Changing the annul date re-evaluates the sale button and the create menus.
    ''' </summary>
    Private Sub txtFechaAnulada_Validated(sender As Object, e As EventArgs) Handles txtFechaAnulada.Validated
        If inicializado Then
            Me.m.fecha_anulada = Me.txtFechaAnulada.Fecha
            Me.actualizarAnulado()
        End If
    End Sub

    Private Sub txtFechaEntrega_Validated(sender As Object, e As EventArgs) Handles txtFechaEntrega.Validated
        If inicializado Then
            Me.m.fecha_entrega = Me.txtFechaEntrega.Fecha
        End If
    End Sub

    ''' <summary>
    ''' These text fields are stored trimmed; dirigida_a further down is stored as typed.
    ''' </summary>
    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            Me.m.concepto = Me.txtDescripcion.Text.Trim
        End If
    End Sub

    Private Sub txtNotas_TextChanged(sender As Object, e As EventArgs) Handles txtNotas.TextChanged
        If inicializado Then
            Me.m.notas = Me.txtNotas.Text.Trim
        End If
    End Sub

    Private Sub cbbEntrega_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbEntrega.SelectedIndexChanged
        If inicializado Then
            Me.m.entrega = Me.cbbEntrega.SelectedValue
        End If
    End Sub

    Private Sub txtReferencia_TextChanged(sender As Object, e As EventArgs) Handles txtReferencia.TextChanged
        If inicializado Then
            Me.m.referencia = Me.txtReferencia.Text.Trim
        End If
    End Sub
    Private Sub txtValidez_TextChanged(sender As Object, e As EventArgs) Handles txtValidez.TextChanged
        If inicializado Then
            Me.m.validez = Me.txtValidez.Text.Trim
        End If
    End Sub

    Private Sub txtObservacionesEntrega_TextChanged(sender As Object, e As EventArgs) Handles txtObservacionesEntrega.TextChanged
        If inicializado Then
            Me.m.observaciones_entrega = Me.txtObservacionesEntrega.Text.Trim
        End If
    End Sub
    Private Sub chkImprimirTasa_CheckedChanged(sender As Object, e As EventArgs) Handles chkImprimirTasa.CheckedChanged
        If inicializado Then
            Me.m.imprimir_tasa = Me.chkImprimirTasa.Checked
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

    ''' <summary>
    ''' Closes every child form this form keeps in its fields.
    ''' </summary>
    Private Sub EditarCotizacion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(Me.f_lineas)

        Utilidades.cerrar_si_se_puede(Me.f_contacto)
        Utilidades.cerrar_si_se_puede(Me.f_contactos)

        Utilidades.cerrar_si_se_puede(Me.f_venta)
        Utilidades.cerrar_si_se_puede(Me.f_bodegas)
        Utilidades.cerrar_si_se_puede(Me.f_movimiento)
        Utilidades.cerrar_si_se_puede(Me.f_faltantes)

        Utilidades.cerrar_si_se_puede(Me.f_presupuesto)

        Utilidades.cerrar_si_se_puede(Me.f_proyectos)
        Utilidades.cerrar_si_se_puede(Me.f_proyecto)

        Utilidades.cerrar_si_se_puede(Me.f_hojas)
    End Sub

    Private Sub BtnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        Me.verLineas()
    End Sub
    Private Sub BtnPresupuesto_Click(sender As Object, e As EventArgs) Handles btnPresupuesto.Click
        Me.verPresupuesto()
    End Sub

    ''' <summary>
    ''' F1 opens the lines, F2 the budget and Ctrl+P prints, each only when its button is enabled.
    ''' </summary>
    Private Sub EditarCotizacion_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            If Me.btnLineas.Enabled Then
                Me.verLineas()
            End If
        ElseIf e.KeyCode = Keys.F2 Then
            If Me.btnPresupuesto.Enabled Then
                Me.verPresupuesto()
            End If
        ElseIf e.KeyCode = Keys.P AndAlso e.Control Then
            If Me.btnImprimir.Enabled Then
                Me.verReporte()
            End If

        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Me.verReporte()
    End Sub

    ''' <summary>
    ''' Opens the client search with this form as owner; its Actualizado event is handled by
    ''' clienteSeleccionado.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        If Not se_puede_abrir(Me.f_contactos) Then
            Me.f_contactos = New Contactos(True, Contactos.tipoContacto.Clientes)
        End If

        Me.f_contactos.Owner = Me
        Me.f_contactos.Show()
        Me.f_contactos.Focus()
    End Sub

    ''' <summary>
    ''' Opens the project search with this form as owner; its seleccionado event is handled by
    ''' proyectoSeleccionado.
    ''' </summary>
    Private Sub btnBuscarCliente_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        If Not se_puede_abrir(Me.f_proyectos) Then
            Me.f_proyectos = New BusquedaProyectos(Integer.MinValue)
        End If

        Me.f_proyectos.Owner = Me
        Me.f_proyectos.Show()
        Me.f_proyectos.Focus()
    End Sub

    ''' <summary>
    ''' Opens the current client for editing; its Actualizado event also goes to
    ''' clienteSeleccionado, which refreshes the label.
    ''' </summary>
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If Me.m.cliente <> Integer.MinValue Then
            If Not se_puede_abrir(Me.f_contacto) Then
                Me.f_contacto = New EditarContacto(Me.m.cliente, "")
            End If

            Me.f_contacto.Show()
            Me.f_contacto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Its Actualizado event goes to proyectoSeleccionado, which also resets the client from the
    ''' project.
    ''' </summary>
    Private Sub btnEditarProyecto_Click(sender As Object, e As EventArgs) Handles btnEditarProyecto.Click
        If Me.m.proyecto <> Integer.MinValue Then
            If Not se_puede_abrir(Me.f_proyecto) Then
                Me.f_proyecto = New EditarProyecto(Me.m.proyecto)
            End If

            Me.f_proyecto.Show()
            Me.f_proyecto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Clears the project, marks the form modified and closes any open project editor; the client
    ''' stays set.
    ''' </summary>
    Private Sub btnQuitarProyecto_Click(sender As Object, e As EventArgs) Handles btnQuitarProyecto.Click

        If Me.m.proyecto > Integer.MinValue Then
            Me.m.proyecto = Integer.MinValue

            Me.modificado = True
        End If

        Utilidades.cerrar_si_se_puede(f_proyecto)
        Me.lblProyecto.Text = ""
        Me.btnEditarProyecto.Enabled = False
        Me.btnQuitarProyecto.Enabled = False
    End Sub

    ''' <summary>
    ''' Requires a client and at least one line, then creates the sale. It stores the sale's id in m
    ''' and saves m at once so the link persists.
    ''' </summary>
    Private Sub VentaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VentaToolStripMenuItem.Click
        If IsNothing(Me.m.ref_cliente) Then
            MessageBox.Show("Debe asociar un cliente a la cotización.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If Me.m.total_lineas = 0 Then
            MessageBox.Show("Antes de crear la venta, agregue productos a la cotización.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)

            Exit Sub
        End If

        Dim venta = Me.m.crear_venta
        Me.m.venta = venta.id

        Me.lblVenta.Text = venta.get_numero_completo(False)

        Me.m.update()

        ' With a sale now linked, this disables the annul date and, through actualizarCrear, the
        ' create-sale menu.
        Me.actualizarAnulado()

        OnActualizado(m.id)

        editarVenta()

    End Sub
    Private Sub btnEditarVenta_Click(sender As Object, e As EventArgs) Handles btnEditarVenta.Click
        Me.editarVenta()
    End Sub
    ''' <summary>
    ''' A movement needs lines and at least two warehouses, because it goes from one warehouse to
    ''' another.
    ''' </summary>
    Private Sub MovimientoDeBodegaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MovimientoDeBodegaToolStripMenuItem.Click
        If Me.m.total_lineas = 0 Then
            MessageBox.Show("Antes de crear el movimiento de bodega, agregue productos a la cotización.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If Bodega.cantidad < 2 Then
            MessageBox.Show("No puede crear movimientos de bodega porque solo existe una bodega.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Me.seleccionarBodega()
    End Sub
    ''' <summary>
    ''' Changing the series, even on a saved quotation, replaces the number with the next one for
    ''' that series; the TextChanged handler then stores it in m.
    ''' </summary>
    Private Sub cbbSerie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSerie.SelectedIndexChanged
        If inicializado Then
            Me.m.serie = Me.cbbSerie.SelectedValue
            Me.txtNumero.Text = Cotizacion.siguiente(Me.m.serie)
        End If
    End Sub

    Private Sub cbbVendedor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbVendedor.SelectedIndexChanged
        If inicializado Then
            Me.m.vendedor = Me.cbbVendedor.SelectedValue
        End If
    End Sub

    Private Sub txtDirigida_TextChanged(sender As Object, e As EventArgs) Handles txtDirigida.TextChanged
        If inicializado Then
            Me.m.dirigida_a = Me.txtDirigida.Text
        End If
    End Sub

    Private Sub cbbMoneda_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbMoneda.SelectedIndexChanged
        If Me.inicializado Then
            ' Index 1 is dollars; the format and the totals follow the new currency.
            Me.m.es_dolarizada = (Me.cbbMoneda.SelectedIndex = 1)
            If Me.m.es_dolarizada Then
                Me.formatoMoneda = "$#,##0.00;($#,##0.00)"
            Else
                Me.formatoMoneda = Constantes.FMoneda
            End If
            Me.actualizarTotales()
        End If
    End Sub

    ''' <summary>
    ''' A new exchange rate changes the dollar amounts, so the totals are recalculated.
    ''' </summary>
    Private Sub txtTasa_Validated(sender As Object, e As EventArgs) Handles txtTasa.Validated
        If Me.inicializado Then
            Me.m.tasa = Me.txtTasa.numero
            Me.actualizarTotales()
        End If
    End Sub

    ''' <summary>
    ''' Creates a copy through m.duplicar and reports its number; this form stays on the original.
    ''' Any error is shown as a message.
    ''' </summary>
    Private Sub btnDuplicar_Click(sender As Object, e As EventArgs) Handles btnDuplicar.Click
        Try
            Dim datos = Me.m.duplicar
            OnActualizado(datos.id)
            MessageBox.Show("Se creó la nueva cotización " & datos.numero & ". Puede verla desde la pantalla de Operación.",
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' The lines editor and the budget editor both report their changes through here.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado, f_presupuesto.Actualizado
        Me.actualizarTotales()
    End Sub

    ''' <summary>
    ''' The id arrives untyped and is converted with CInt; m.cliente then drives the label through
    ''' ref_cliente.
    ''' </summary>
    Sub clienteSeleccionado(ByVal id) Handles f_contactos.Actualizado, f_contacto.Actualizado
        Me.m.cliente = CInt(id)
        Me.lblCliente.Text = Me.m.ref_cliente.nombre_completo
        Me.btnEditar.Enabled = True
        Me.modificado = True
    End Sub
    ''' <summary>
    ''' Picking or editing a project also sets the client to that project's client.
    ''' </summary>
    Sub proyectoSeleccionado(ByVal proyecto) Handles f_proyectos.seleccionado, f_proyecto.Actualizado
        Dim p = CType(proyecto, Proyecto)

        Me.m.proyecto = p.id
        Me.lblProyecto.Text = p.nombre_completo
        Me.btnEditarProyecto.Enabled = True
        Me.btnQuitarProyecto.Enabled = True

        Me.m.cliente = p.cliente
        Me.lblCliente.Text = Me.m.ref_cliente.nombre_completo
        Me.btnEditar.Enabled = True

        Me.modificado = True
    End Sub

    ''' <summary>
    ''' Refreshes the sale number after the sale editor reports a change.
    ''' </summary>
    Sub ventaActualizada() Handles f_venta.Actualizado
        Me.lblVenta.Text = Me.m.numero_venta
        Me.btnEditarVenta.Enabled = True
        OnActualizado(Me.m.id)
    End Sub

    ''' <summary>
    ''' Asks m to build a movement between the chosen warehouses; the result pairs the movement with
    ''' a list of shortages.
    ''' </summary>
    Private Sub bodegasSeleccionadas(ByVal origen As Integer, ByVal destino As Integer) Handles f_bodegas.Seleccion
        Dim tupla As Tuple(Of MovimientoBodega, List(Of Cotizacion.faltanteMovimiento))
        ' Concept recorded on the movement, made of the quotation number and the emission date as
        ' dd/MM/yyyy.
        Dim c As String = String.Format("Generado desde cotización {0} del {1}", Me.m.numero, Me.m.fecha_emision.ToString("dd/MM/yyyy"))

        Try
            tupla = Me.m.crearMovimiento(origen, destino, c)


        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try


        'si hay faltante abro una pantalla para mostrar el faltante
        If tupla.Item2.Count > 0 Then

            ' Any open shortage form is disposed so only one list is shown; the movement is not
            ' saved in this branch.
            If se_puede_abrir(Me.f_faltantes) Then
                Me.f_faltantes.Dispose()
            End If

            Me.f_faltantes = New EditarCotizacionFaltanMovimiento(tupla.Item2)


            Me.f_faltantes.Show()
            Me.f_faltantes.Focus()

        Else
            ' With no shortages the movement is saved inside one transaction. On failure it is
            ' rolled back, the error is shown, and no editor opens.
            Using cn As New NpgsqlConnection(ConnString.ConString)
                cn.Open()

                Using trans = cn.BeginTransaction
                    Try
                        tupla.Item1.guardar(cn)
                        trans.Commit()

                    Catch ex As Exception

                        MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        trans.Rollback()
                        Exit Sub


                    End Try
                End Using

            End Using


            ' The editor opens on the saved movement by its new id.
            Me.f_movimiento = New EditarMovimientoBodega(tupla.Item1.id)
            Me.f_movimiento.Show()
            Me.f_movimiento.Focus()

            ' Passes the movement's id, not the quotation's, to OnActualizado.
            OnActualizado(tupla.Item1.id)
        End If


    End Sub

    Private Sub btnHojas_Click(sender As Object, e As EventArgs) Handles btnHojas.Click
        Me.verHojas()

    End Sub
    ''' <summary>
    ''' Clears earlier reports and loads the first format registered for the series. It then binds
    ''' the printable lines as "Datos" and prepares the report; the preview opens from
    ''' RenderCompleted.
    ''' </summary>
    Private Sub verReporte()
        ReportManager1.Reports.Clear()
        Me.Impresion = New InlineReportSlot

        Dim tabla = SerieVenta.formatos(Me.m.serie, TiposDocumento.Cotizacion)

        ' When the series has no format, the new slot is left unprepared and nothing prints.
        If tabla.Rows.Count = 0 Then
            MessageBox.Show("No se encontraron formatos para la serie " & Me.m.serie,
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' Only the first column of the first row is used as the report document.
        Dim f = nz_string(tabla.Rows(0).Item(0))

        If String.IsNullOrEmpty(f) Then
            MessageBox.Show("No se encontró formato para la serie " & Me.m.serie,
                            My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Me.Impresion.DocumentStream = f

        ReportManager1.Reports.Add(Me.Impresion)
        ReportManager1.DataSources.Clear()

        ' The name "Datos" must match the report's data source, and exportar_excel reads it again.
        ReportManager1.DataSources("Datos") = Cotizacion.lineas_impresion(Me.m.id)

        If Not IsNothing(Me.Impresion) Then
            Me.Cursor = Cursors.WaitCursor
            ' The wait cursor is restored on both success and error.
            Try
                Me.Impresion.Prepare()

            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Me.Cursor = Cursors.Default
                Exit Sub
            End Try
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Fills the header parameters from m as it is in memory at print time, while the lines come
    ''' from lineas_impresion by id.
    ''' </summary>
    Private Sub ImpresionSalida_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) Handles Impresion.GetReportParameter

        e.Parameters("serie").Value = Me.m.serie
        e.Parameters("numero").Value = Me.m.numero
        e.Parameters("fecha").Value = Me.m.fecha_emision.ToString("dd/MM/yyyy")
        e.Parameters("observaciones").Value = Me.m.concepto
        e.Parameters("cliente").Value = Me.m.ref_cliente.nombre_completo
        e.Parameters("telefono").Value = Me.m.ref_cliente.telefono

        e.Parameters("entrega").Value = Me.m.entrega

        Dim v As String = ""
        ' Vendedor.Ninguno leaves the salesperson empty instead of loading a Vendedor.
        If m.vendedor <> Vendedor.Ninguno Then
            v = New Vendedor(m.vendedor).nombre_completo
        End If
        e.Parameters("vendedor").Value = v

        e.Parameters("dirigido_a").Value = Me.m.dirigida_a
        ' An unset delivery date prints as an empty string.
        e.Parameters("fecha_entrega").Value = If(Me.m.fecha_entrega = Nothing, "", Me.m.fecha_entrega.ToString("dd/MM/yyyy"))

        ' The grand total is the subtotal minus the discount, and all three amounts use the form's
        ' current currency format.
        e.Parameters("gran_total").Value = (Me.m.subtotal - Me.m.total_descuento).ToString(Me.formatoMoneda)
        e.Parameters("subtotal").Value = Me.m.subtotal.ToString(Me.formatoMoneda)
        e.Parameters("total_descuento").Value = Me.m.total_descuento.ToString(Me.formatoMoneda)

        e.Parameters("es_dolarizada").Value = Me.m.es_dolarizada

        e.Parameters("referencia").Value = Me.m.referencia
        e.Parameters("validez").Value = Me.m.validez
        e.Parameters("imprimir_tasa").Value = Me.m.imprimir_tasa
        ' The rate always uses the rate format, whatever the currency.
        e.Parameters("tasa").Value = Me.m.tasa.ToString(Constantes.FMonedaTasa)
        e.Parameters("observaciones_entrega").Value = Me.m.observaciones_entrega

    End Sub

    ''' <summary>
    ''' Opens the preview owned by this form and redirects its Export action to exportar_excel.
    ''' </summary>
    Private Sub Impresion_RenderCompleted(sender As Object, e As EventArgs) Handles Impresion.RenderCompleted
        Dim frmResult As New PreviewReport(Me.Impresion) With {.Icon = My.Resources.reportes}
        AddHandler frmResult.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        frmResult.Show(Me)
    End Sub


    Private Sub exportar_excel(sender As Object, e As ExecutingEventArgs)
        ' Marking the event handled stops the viewer's own export; the "Datos" lines are exported
        ' through Sesion.exportar_reporte instead.
        e.Handled = True

        Sesion.exportar_reporte(Me.ReportManager1.DataSources("Datos"), "Cotizacion")

    End Sub

End Class
End Namespace
