' Event handlers and helpers for the sale-editing form, which copy control values into the sale
' object m_venta as the user edits. Handlers write only once inicializado is set, so filling the
' controls during loading does not write back into the sale. Child windows are held in fields and
' reused while se_puede_abrir reports them openable. Their Actualizado events return here to
' refresh totals and relay OnActualizado. Saving runs comprobar_datos, fills establishment and
' fiscal address, then inserts or updates, and on the first save switches the form from new-record
' mode to edit mode by enabling the detail menus.
Imports DORSANIA.Dal

Namespace Gui
    Partial Public Class EditarVentaOperacion
        Inherits FormEdicion

        ''' <summary>
        ''' Acts only on a saved sale. The second constructor argument is true only while the sale
        ''' is neither marked printed nor certified for its electronic mode.
        ''' </summary>
        Private Sub ver_lineas_impresion()
            If nuevo_registro = False Then
                ' Same pattern as the other window openers: an existing window is reused when
                ' se_puede_abrir says it can be opened, otherwise a new one is built; Show and
                ' Focus then bring it forward either way.
                If se_puede_abrir(f_impresion) = False Then f_impresion = New EditarLineasVentaImpresion(m_venta, Not m_venta.impresa AndAlso Not m_venta.certificada(m_venta.es_electronica))
                f_impresion.Show()
                f_impresion.Focus()
            End If
        End Sub

        ''' <summary>
        ''' DetalleProyectosToolStripMenuItem is switched on by guardar after the first save, so
        ''' this also stays inert for unsaved sales.
        ''' </summary>
        Private Sub ver_lineas_proyecto()
            If DetalleProyectosToolStripMenuItem.Enabled AndAlso Not nuevo_registro Then
                If se_puede_abrir(f_lineas_proyecto) = False Then
                    f_lineas_proyecto = New RepartirEnProyectos(m_venta, True)
                End If
                f_lineas_proyecto.Show()
                f_lineas_proyecto.Focus()
            End If
        End Sub

        Private Sub ver_pagos()
            ' Unlike the line windows, this opener has no nuevo_registro check; it passes the form
            ' itself to the payment editor.
            If se_puede_abrir(f_pagos) = False Then f_pagos = New EditarPagoVenta(m_venta, Me)
            f_pagos.Show()
            f_pagos.Focus()
        End Sub

        Private Sub ver_anticipos()
            ' The advances editor receives permitido_editar, so its editability follows this
            ' form's.
            If se_puede_abrir(f_anticipos) = False Then f_anticipos = New EditarAnticiposVenta(m_venta, permitido_editar)
            f_anticipos.Show()
            f_anticipos.Focus()
        End Sub

        ''' <summary>
        ''' Recomputes the IVA rate from the document type. Exports are forced to zero whatever the
        ''' type gives.
        ''' </summary>
        Private Sub actualizar_iva()
            cbbLibroIva.Enabled = m_venta.lleva_iva
            m_venta.iva = TipoDocumento.iva(m_venta.tipo_documento)
            If m_venta.es_exportacion Then m_venta.iva = 0
            ' With IVA, the first book in the combo is chosen. Without it, FYDUCA and DTO2989 pick
            ' the exempt sales book through the combo, and cbbLibroIva_SelectedIndexChanged writes
            ' that back. Any other type sets libro_iva to Ninguno directly, leaving the combo
            ' untouched.
            If m_venta.lleva_iva Then
                cbbLibroIva.SelectedIndex = 0
            Else
                If m_venta.tipo_documento = TiposDocumento.FYDUCA Or m_venta.tipo_documento = TiposDocumento.DTO2989 Then
                    cbbLibroIva.SelectedValue = LibroIva.Tipos.VentasExento
                Else
                    m_venta.libro_iva = LibroIva.Tipos.Ninguno
                End If
            End If
        End Sub

        Private Sub buscar_clientes()
            ' The selected customer comes back through f_clientes.Actualizado, which is handled by
            ' actualiza.
            If se_puede_abrir(f_clientes) = False Then f_clientes = New Contactos(True, Contactos.tipoContacto.Clientes)
            f_clientes.Owner = Me
            f_clientes.Show()
            f_clientes.Focus()
        End Sub

        Private Sub activar_lista_precios()
            ' The price list combo starts disabled and is touched only on unprinted sales. For
            ' printed sales the selection and the disabled state are left as they are.
            cbbListaPrecios.Enabled = False
            If Not m_venta.impresa Then
                ' The customer's list is preferred, falling back to the general list when it is 0.
                ' Example: a customer with list 0 and a general list of 3 selects 3.
                Dim id As Integer = 0
                If m_venta.tiene_cliente Then id = m_venta.ref_cliente.lista_precios
                If id = 0 Then id = Sesion.parametros.lista_precios_general
                ' The combo is editable only when both the ListaPreciosVenta task is permitted and
                ' the form allows editing.
                If Sesion.permitidos.tareaPermitida(Tarea.Tareas.ListaPreciosVenta) Then cbbListaPrecios.Enabled = permitido_editar
                ' Setting SelectedValue raises cbbListaPrecios_SelectedValueChanged, which may
                ' flag actualizar_precios when lines exist.
                cbbListaPrecios.SelectedValue = id
            End If
        End Sub

        ''' <summary>
        ''' Checks run in a fixed order. The first failure shows a message, usually focuses the
        ''' offending control, and returns False, so only one problem is reported per attempt.
        ''' Integer.MinValue in idReferenciaContacto means the sale has no customer.
        ''' </summary>
        Private Function comprobar_datos() As Boolean
            If String.IsNullOrEmpty(m_venta.nit) Then
                MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nit"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNit.Focus()
                Return False
            ElseIf String.IsNullOrEmpty(m_venta.nombre) Then
                MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNombre.Focus()
                Return False
            ElseIf String.IsNullOrEmpty(m_venta.numero) Then
                MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNumero.Focus()
                Return False
            ElseIf m_venta.fecha_emision = Nothing Then
                MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtEmision.Focus()
                Return False
            ElseIf m_venta.vence > 0 And m_venta.idReferenciaContacto = Integer.MinValue Then
                MessageBox.Show("Por favor seleccione un cliente, las ventas al crédito deben pertenecer a alguno.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                btnBuscar.Focus()
                Return False
            ElseIf chkInmediata.Checked = False And m_venta.idReferenciaContacto = Integer.MinValue Then
                MessageBox.Show("Entregas no inmediatas requieren un cliente.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            ElseIf m_venta.anulado AndAlso Venta.tiene_lineas_recibo(m_venta.id) Then
                MessageBox.Show("No se puede anular una venta con recibos asociados.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                chkanulado.Focus()
                Return False
            ElseIf m_venta.entrega_inmediata AndAlso Venta.tiene_entregas(m_venta.id) Then
                MessageBox.Show("La venta no puede tener marcado Entrega Inmediata porque tiene entregas asociadas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                chkInmediata.Focus()
                Return False
            ElseIf m_venta.anulado Then
                Return True
            ElseIf Sesion.parametros.requerir_cliente_en_ventas And Not m_venta.tiene_cliente Then
                MessageBox.Show("Se requiere un cliente para continuar.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                btnBuscar.Focus()
                Return False
            Else
                Return True
            End If
        End Function

        Protected Overrides Sub guardar()
            If comprobar_datos() Then
                ' IVA is recalculated before persisting so the stored amounts match the current
                ' document type and export flag.
                m_venta.calcularIva()
                Dim dr_serie_actual As SerieVenta = m_venta.ref_serie
                ' Establishment and fiscal address each come from the series when it defines them
                ' (establishment greater than 0, non-empty address), otherwise from the company in
                ' the session.
                If dr_serie_actual.establecimiento > 0 Then
                    m_venta.establecimiento = dr_serie_actual.establecimiento
                Else
                    m_venta.establecimiento = Sesion.empresa.establecimiento
                End If
                If Not String.IsNullOrEmpty(dr_serie_actual.direccion_fiscal) Then
                    m_venta.direccion_fiscal = dr_serie_actual.direccion_fiscal
                Else
                    m_venta.direccion_fiscal = Sesion.empresa.direccion_fiscal
                End If
                Try
                    If nuevo_registro Then
                        ' After an insert the new id is kept in the form's id field.
                        m_venta.insert(False)
                        id = m_venta.id
                    Else
                        m_venta.update(False)
                        ' Prices are reapplied only on updates, and only when price lists exist,
                        ' the sale has lines, and a list or customer change set
                        ' actualizar_precios. The flag is then cleared so the reprice happens
                        ' once.
                        If ListaPrecios.lista.Rows.Count > 0 AndAlso totales.detalle_lineas > 0 AndAlso actualizar_precios Then
                            MessageBox.Show("Se actualizarán los precios según el cambio de lista de precios.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            ListaPrecios.aplicar_descuento(m_venta)
                            actualizar_precios = False
                        End If
                    End If
                    ' The customer is offered an update of billing data only when the typed NIT,
                    ' name, address or phone differ from the contact. No is the default button.
                    If m_venta.tiene_cliente Then
                        Dim contacto As New Contacto(m_venta.idReferenciaContacto)
                        If contacto.datos_cobro_actualizados(txtNit.Text, txtNombre.Text, txtDireccion.Text, txtTelefono.Text) AndAlso MessageBox.Show("Desea actualizar los datos de cobro del cliente según los de la venta?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                            ' nit_modificado is cleared so the NIT just written to the contact
                            ' does not trigger another lookup in txtNit_Validating.
                            nit_modificado = False
                            contacto.nit = txtNit.Text
                            contacto.nombre_factura = txtNombre.Text
                            contacto.direccion_factura = txtDireccion.Text
                            contacto.telefono_factura = txtTelefono.Text
                            contacto.update()
                        End If
                    End If
                Catch exm As MesCerradoException
                    MessageBox.Show(exm.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                Catch exf As VentaFelException
                    MessageBox.Show(exf.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                Catch ex As DORSANIA.Dal.LlaveDuplicadaException
                    MessageBox.Show("Este número ya existe, por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtNumero.Focus()
                    txtNumero.SelectAll()
                    Return
                Catch ex As Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                Catch ex As DORSANIA.Dal.Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return
                End Try
                ' An open project window gets the sale's amount still unassigned to projects.
                If se_puede_abrir(f_lineas_proyecto) Then
                    f_lineas_proyecto.lblTotal.moneda = m_venta.por_asignar_a_proyectos
                End If
                OnActualizado(m_venta.id)
                lineas_modificadas = False
                reset(btnCerrar)
                ' _guardar lets chkInmediata_CheckedChanged toggle the deliveries menu from now
                ' on.
                _guardar = True
                actualizar_totales()
                btnImprimir.Enabled = True
                PDFVentaToolStripMenuItem.Enabled = True
                ' The entry review prompt appears only when the sale has lines and the form was
                ' marked modified.
                If m_venta.cantidad_lineas > 0 And modificado = True Then
                    If System.Windows.Forms.DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", Application.ProductName, MessageBoxButtons.YesNo) Then
                        ver_lineas_partida()
                    End If
                End If
                ' This runs only on the first successful save and enables the detail menus that
                ' need a stored sale id.
                If nuevo_registro Then
                    nuevo_registro = False
                    ' Deliveries make sense only for sales without immediate delivery; the print
                    ' detail menu also depends on the DetalleImpresionVentas permission.
                    EntregasToolStripMenuItem.Enabled = Not m_venta.entrega_inmediata
                    DetalleProyectosToolStripMenuItem.Enabled = True
                    DetalleToolStripMenuItem.Enabled = True
                    DetalleImpresiónToolStripMenuItem.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.DetalleImpresionVentas)
                    DevolucionesToolStripMenuItem.Enabled = True
                    AnticiposToolStripMenuItem.Enabled = True
                    CotizacionesToolStripMenuItem.Enabled = True
                    ' The title is rebuilt from the sale's default member now that nuevo_registro
                    ' is False.
                    Text = m_venta(nuevo_registro)
                    ' Unless the sale is voided, the line editor opens right away so lines can be
                    ' added.
                    If Not m_venta.anulado Then ver_lineas() 'entra a la partida para agregar líneas
                    btnCrearNueva.Enabled = True
                End If
                ' The session remembers the series, warehouse and seller as defaults for the next
                ' sale.
                Sesion.ultimaSerieVenta = m_venta.serie_id
                Sesion.ultimaBodega = m_venta.bodega
                Sesion.ultimoVendedor = m_venta.vendedor
            End If
        End Sub

        Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
            imprimir()
        End Sub

        Private Sub EditarVentaOperacion_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
            ' Ctrl+P prints, F1 opens the lines, and F2 opens the print lines.
            If e.KeyCode = Keys.P And e.Control Then imprimir()
            If e.KeyCode = Keys.F1 Then ver_lineas()
            If e.KeyCode = Keys.F2 Then ver_lineas_impresion()
        End Sub

        Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
            'editar el cliente
            If m_venta.idReferenciaContacto <> Integer.MinValue Then
                ' Opens the customer editor only when the sale has a customer, reusing any open
                ' editor.
                If se_puede_abrir(f_cliente) = False Then f_cliente = New EditarContacto(m_venta.idReferenciaContacto, "")
                f_cliente.Show()
                f_cliente.Focus()
            End If
        End Sub

        Private Sub txtNit_TextChanged(sender As Object, e As EventArgs) Handles txtNit.TextChanged
            'cosas del nit
            If inicializado Then
                ' Raising nit_modificado makes the next validation look the NIT up.
                m_venta.nit = txtNit.Text
                nit_modificado = True
            End If
        End Sub

        Private Sub txtNit_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtNit.Validating
            ' The lookup runs only after a change and for a non-blank NIT. validarNit receives the
            ' export flag along with the trimmed text.
            If nit_modificado AndAlso Not String.IsNullOrEmpty(txtNit.Text.Trim) Then
                Try
                    Dim nit_info As Nit = Venta.validarNit(txtNit.Text.Trim, m_venta.es_exportacion)
                    ' The looked-up name always replaces the typed one, while the address gets
                    ' "CIUDAD" only when it is empty.
                    txtNombre.Text = nit_info.nombre
                    If String.IsNullOrEmpty(txtDireccion.Text) Then
                        txtDireccion.Text = "CIUDAD"
                    End If
                    nit_modificado = True
                    ' The lookup result is kept in the form's nit field.
                    nit = nit_info
                    ' Focus goes to the name when the lookup returned none, otherwise it moves on
                    ' to the number.
                    If String.IsNullOrEmpty(txtNombre.Text) Then
                        txtNombre.Focus()
                    Else
                        txtNumero.Focus()
                        txtNumero.SelectAll()
                    End If
                Catch ex As VentaFelException
                    MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtNit.Focus()
                    txtNit.SelectAll()
                End Try
            End If
        End Sub

        Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
            If inicializado Then
                m_venta.nombre = txtNombre.Text
            End If
        End Sub

        Private Sub txtDireccion_TextChanged(sender As Object, e As EventArgs) Handles txtDireccion.TextChanged
            If inicializado Then
                m_venta.direccion = txtDireccion.Text
            End If
        End Sub

        Private Sub txtTelefono_TextChanged(sender As Object, e As EventArgs) Handles txtTelefono.TextChanged
            If inicializado Then
                m_venta.telefono = txtTelefono.Text
            End If
        End Sub

        Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
            If inicializado Then
                m_venta.numero = txtNumero.Text
                ' The window title follows the number as it is typed.
                Text = m_venta(nuevo_registro)
            End If
        End Sub

        Private Sub txtEmision_Validated(ByVal sender As Object, e As EventArgs) Handles txtEmision.Validated
            If inicializado Then
                ' The accounting date is overwritten with the emission date each time the emission
                ' date is validated.
                m_venta.fecha_emision = txtEmision.Fecha
                m_venta.fecha_contable = m_venta.fecha_emision
            End If
        End Sub

        Private Sub cbbVence_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbVence.SelectedIndexChanged
            If inicializado Then
                ' A change of term recomputes the due date and refreshes the side bar.
                m_venta.vence = cbbVence.SelectedValue
                actualizar_vencimiento()
                actualizarBarraDerecha()
            End If
        End Sub

        Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGuardar.Click
            guardar()
        End Sub

        Private Sub EditarVentaOperacion_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
            ' Closes the child windows held in fields when this form closes.
            cerrar_si_se_puede(f_lineas)
            cerrar_si_se_puede(f_devoluciones)
            cerrar_si_se_puede(f_impresion)
            cerrar_si_se_puede(f_entregas)
            cerrar_si_se_puede(f_observaciones)
            cerrar_si_se_puede(f_clientes)
            cerrar_si_se_puede(f_cliente)
            cerrar_si_se_puede(f_partida)
            cerrar_si_se_puede(f_solicitudes)
            cerrar_si_se_puede(f_pagos)
            cerrar_si_se_puede(f_anticipos)
            cerrar_si_se_puede(f_cotizaciones)
            cerrar_si_se_puede(f_lineas_proyecto)
        End Sub

        Private Sub chkInmediata_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkInmediata.CheckedChanged
            If inicializado Then
                m_venta.entrega_inmediata = chkInmediata.Checked
                ' The deliveries menu follows immediate delivery only after the sale has been
                ' saved in this form, matching what guardar sets on first save.
                If _guardar Then EntregasToolStripMenuItem.Enabled = Not m_venta.entrega_inmediata
            End If
        End Sub

        Private Sub btnBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBuscar.Click
            buscar_clientes()
        End Sub

        Public Sub chkImpreso_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkImpreso.CheckedChanged
            If inicializado Then
                m_venta.impresa = chkImpreso.Checked
                ' After the printed flag changes, actualizarImpresa adjusts the form to the new
                ' state.
                actualizarImpresa()
            End If
        End Sub

        Private Sub cbbUsuario_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbUsuario.SelectedIndexChanged
            If inicializado Then m_venta.usuario = cbbUsuario.SelectedValue
        End Sub

        Private Sub chkAnulado_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkanulado.CheckedChanged
            If inicializado Then m_venta.anulado = chkanulado.Checked
        End Sub

        Private Sub chkExportacion_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkExportacion.CheckedChanged
            If inicializado Then
                m_venta.es_exportacion = chkExportacion.Checked
                ' IVA is recalculated at once because an export forces the rate to zero.
                m_venta.calcularIva()
            End If
        End Sub

        Private Sub cbbVendedores_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbVendedores.SelectedIndexChanged
            If inicializado Then
                m_venta.vendedor = cbbVendedores.SelectedValue
                ' The seller's commission is copied into the sale and shown.
                ' txtComisionVendedor_Validated can later override it.
                Dim v As New Vendedor(m_venta.vendedor)
                m_venta.comision = v.comision
                txtComisionVendedor.Valor = m_venta.comision
            End If
        End Sub

        Private Sub cbbDoc_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbDoc.SelectedIndexChanged
            If inicializado Then
                ' The series is refreshed before the IVA rate for the new document type is
                ' recalculated.
                m_venta.tipo_documento = cbbDoc.SelectedValue
                actualizar_serie()
                actualizar_iva()
            End If
        End Sub

        Private Sub CotizacionesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CotizacionesToolStripMenuItem.Click
            ver_cotizaciones()
        End Sub

        Private Sub DetalleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DetalleToolStripMenuItem.Click
            ver_lineas()
        End Sub

        Private Sub DetalleImpresionToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DetalleImpresiónToolStripMenuItem.Click
            ver_lineas_impresion()
        End Sub

        Private Sub DevolucionesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DevolucionesToolStripMenuItem.Click
            ver_devoluciones()
        End Sub

        Private Sub EntregasToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EntregasToolStripMenuItem.Click
            ver_entregas()
        End Sub

        Private Sub ObservacionesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ObservacionesToolStripMenuItem.Click
            ver_observaciones()
        End Sub

        Private Sub cbbOrigen_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbOrigen.SelectedIndexChanged
            If inicializado Then m_venta.origen = cbbOrigen.SelectedValue
        End Sub

        Private Sub SolicitudesToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SolicitudesToolStripMenuItem.Click
            ver_solicitudes()
        End Sub

        Private Sub DetallePartidaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DetallePartidaToolStripMenuItem.Click
            ver_lineas_partida()
        End Sub

        Private Sub PagosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles PagosToolStripMenuItem.Click
            ver_pagos()
        End Sub

        Private Sub cbbLibroIva_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbLibroIva.SelectedIndexChanged
            If inicializado Then m_venta.libro_iva = cbbLibroIva.SelectedValue
        End Sub

        Private Sub cbbSerie_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbSerie.SelectedIndexChanged
            If inicializado Then
                ' A cleared selection falls back to the first series.
                If cbbSerie.SelectedIndex = -1 Then cbbSerie.SelectedIndex = 0
                ' The series code is read from column 1 of the bound row, and its id from
                ' SelectedValue.
                m_venta.serie = CType(cbbSerie.SelectedItem, DataRowView)(1).ToString
                m_venta.serie_id = cbbSerie.SelectedValue
                ' Changing the series replaces any typed number with the next one for the emission
                ' date, document type and series. The IVA book becomes the last one used with that
                ' series.
                m_venta.numero = Venta.siguiente(m_venta.fecha_emision, m_venta.tipo_documento, m_venta.serie)
                m_venta.libro_iva = Venta.ultimoLibroIVA(m_venta.serie)
                cbbLibroIva.SelectedValue = m_venta.libro_iva
                txtNumero.Text = m_venta.numero
                Dim dr_serie_actual As SerieVenta = m_venta.ref_serie
                ' The warehouse is changed only when the series defines one (greater than 0).
                If dr_serie_actual.bodega > 0 Then cbbBodega.SelectedValue = dr_serie_actual.bodega
                ' mostrar_datos_fel then refreshes the electronic-invoice data for the new series.
                mostrar_datos_fel()
            End If
        End Sub

        Private Sub AnticiposToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AnticiposToolStripMenuItem.Click
            ver_anticipos()
        End Sub

        Private Sub btnQuitarContacto_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuitarContacto.Click
            ' Integer.MinValue marks the sale as having no customer. The price list is then
            ' re-evaluated, falling back to the general list, and the form is marked modified.
            m_venta.idReferenciaContacto = Integer.MinValue
            lblCliente.Text = String.Empty
            CotizacionesToolStripMenuItem.Enabled = m_venta.tiene_cliente
            activar_lista_precios()
            modificado = True
        End Sub

        Private Sub btnCrearNueva_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCrearNueva.Click
            Try
                ' On success, listeners are notified with Nothing instead of an id. Any failure,
                ' including a closed month, only shows the message.
                m_venta.crear_siguiente(True)
                OnActualizado(Nothing)
                MessageBox.Show("La siguiente venta fue creada con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End Try
        End Sub

        Private Sub cbbListaPrecios_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbListaPrecios.SelectedValueChanged
            If inicializado Then
                ' The flag is computed before the new value is stored, so it compares against the
                ' previous list. Example: with 3 lines, moving from list 2 to 5 gives True, and
                ' moving back to 2 gives False. Without lines the flag keeps its earlier value.
                If totales.detalle_lineas > 0 Then actualizar_precios = (CInt(cbbListaPrecios.SelectedValue) <> m_venta.lista_precios)
                m_venta.lista_precios = cbbListaPrecios.SelectedValue
            End If
        End Sub

        Private Sub cbbBodega_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cbbBodega.Validating
            ' Blank text clears the selection. Validation is cancelled only when the list has
            ' items, and the drop-down opens to prompt a choice.
            If String.IsNullOrEmpty(cbbBodega.Text) Then cbbBodega.SelectedIndex = -1
            If cbbBodega.SelectedIndex <= -1 AndAlso cbbBodega.Items.Count <> 0 Then
                e.Cancel = True
                MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                cbbBodega.DroppedDown = True
            End If
        End Sub

        Private Sub cbbBodega_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbBodega.SelectedIndexChanged
            If inicializado Then
                m_venta.bodega = cbbBodega.SelectedValue
            End If
        End Sub

        Private Sub txtComisionVendedor_Validated(sender As Object, e As EventArgs) Handles txtComisionVendedor.Validated
            If inicializado Then
                m_venta.comision = txtComisionVendedor.Valor
            End If
        End Sub

        Private Sub txtFechaEstimadaCobro_Validated(sender As Object, e As EventArgs) Handles txtFechaEstimadaCobro.Validated
            If inicializado Then
                m_venta.cobro_estimado = txtFechaEstimadaCobro.Fecha
            End If
        End Sub

        Private Sub txtTasa_Validated(sender As Object, e As EventArgs) Handles txtTasa.Validated
            If inicializado Then
                m_venta.tasa_dolares = txtTasa.Numero
            End If
        End Sub

        Private Sub DetalleProyectosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetalleProyectosToolStripMenuItem.Click
            ver_lineas_proyecto()
        End Sub

        Private Sub btnSAT_Click(sender As Object, e As EventArgs) Handles btnSAT.Click
            ' Verification needs the certification UUID. It opens the tax authority's public
            ' verification page with the UUID, both NITs without hyphens, and the amount.
            If String.IsNullOrEmpty(m_venta.fel_uuid) Then
                MessageBox.Show("Antes debe certificar la venta.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Process.Start(String.Format("https://felpub.c.sat.gob.gt/verificador-web/publico/vistas/verificacionDte.jsf?&tipo=autorizacion&numero={0}&emisor={1}&receptor={2}&monto={3}", m_venta.fel_uuid, Sesion.empresa.nit.Replace("-", ""), m_venta.nit.Replace("-", ""), m_venta.monto.ToString))
            End If
        End Sub

        Private Sub EnviarPorCorreoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnviarPorCorreoToolStripMenuItem.Click
            ' Any previous mail window is closed and a new modal one is opened with the sale's FEL
            ' email.
            cerrar_si_se_puede(f_correo)
            f_correo = New SeleccionarCorreo(m_venta.emailFEL, Nothing)
            f_correo.ShowDialog(Me)
        End Sub

        Private Sub VerEnCarpetaToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles VerEnCarpetaToolStripMenuItem.Click
            ' Acts only when a PDF folder is configured. Explorer's /select highlights the sale's
            ' PDF, and doubled backslashes in the path are collapsed first.
            If Not String.IsNullOrEmpty(Sesion.parametros.pdf_fel_carpeta) Then
                Dim psi As New ProcessStartInfo With {
                    .FileName = "explorer.exe"
                }
                Dim f As String = Fel.ventaPDF(m_venta)
                psi.Arguments = $"/select,""{f}""".Replace("\\", "\")
                Process.Start(psi)
            End If
        End Sub

        ''' <summary>
        ''' Shared by the lines, returns and print-line windows: totals are refreshed, the lines are
        ''' marked modified, the entry review is offered, and listeners are notified with the sale
        ''' id.
        ''' </summary>
        Private Sub actualizar() Handles f_lineas.Actualizado, f_devoluciones.Actualizado, f_impresion.Actualizado
            actualizar_totales()
            lineas_modificadas = True
            If m_venta.cantidad_lineas > 0 And modificado = True Then
                If System.Windows.Forms.DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", Application.ProductName, MessageBoxButtons.YesNo) Then
                    ver_lineas_partida()
                End If
            End If
            OnActualizado(m_venta.id)
        End Sub

        Private Sub actualizar_entregas() Handles f_entregas.Actualizado
            actualizar_totales()
        End Sub

        ''' <summary>
        ''' Receives the chosen contact id from either customer window.
        ''' </summary>
        Private Sub actualiza(ByVal id As Object) Handles f_cliente.Actualizado, f_clientes.Actualizado
            Dim c As New Contacto(id)
            ' Computed before the assignment, so repricing is flagged only when a different
            ' customer replaces an existing one on an unprinted sale.
            actualizar_precios = (m_venta.tiene_cliente And m_venta.idReferenciaContacto <> c.id And Not m_venta.impresa)
            m_venta.idReferenciaContacto = c.id
            If Not IsNothing(c) Then
                Dim n As String = c.nombre_completo
                If Not String.IsNullOrEmpty(n) Then
                    ' Ampersands are doubled so the label shows them literally instead of treating
                    ' them as mnemonic markers.
                    n = n.Replace("&", "&&")
                    lblCliente.Text = n
                End If
                ' Selecting the customer's seller fires cbbVendedores_SelectedIndexChanged, which
                ' also copies that seller's commission.
                If Not m_venta.impresa Then cbbVendedores.SelectedValue = c.vendedor
            End If
            CotizacionesToolStripMenuItem.Enabled = True
            actualizar_nit_desde_cliente()
            activar_lista_precios()
            modificado = True
        End Sub

        Private Sub partida_actualizada() Handles f_partida.Actualizado
            actualizar_totales_partida()
        End Sub

        Private Sub anticipos_actualizados() Handles f_anticipos.actualizado
            actualizar_totales()
            OnActualizado(Nothing)
        End Sub

        Private Sub cotizaciones_actualizadas(ByVal lista As List(Of Integer)) Handles f_cotizaciones.actualizado
            ' Once the sale is certified, a quotation stays associated but its lines are not
            ' copied. Otherwise each listed quotation inserts its lines into this sale by id.
            If m_venta.certificada(m_venta.ref_serie.es_electronica) Then
                MessageBox.Show("Se asoció la cotización, pero no se copió el detalle de la cotización al detalle de la venta, porque ya fue certificada.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                For Each c_id As Integer In lista
                    Dim c As New Cotizacion(c_id)
                    c.insertar_lineas_venta(m_venta.id)
                Next
                actualizar_totales()
            End If
            OnActualizado(Nothing)
        End Sub

        Private Sub observacionesActualizadas(ByVal nueva As String) Handles f_observaciones.Actualizado
            ' The new text is held only in the sale object until the next save, which is why the
            ' save button is enabled.
            m_venta.concepto = nueva
            btnGuardar.Enabled = True
        End Sub

    End Class
End Namespace
