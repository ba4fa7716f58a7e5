' Opens editor windows for the documents listed in dgvLista and for new documents chosen from the
' menus, and keeps the status bar and list in step with the grid and filter controls. A
' double-click or Enter in the grid calls editar, which reads the selected row's id, tipo_doc and
' sometimes tipo cells and passes the id to one editar_* routine per document family. Each of
' those asks its hijos_* registry for an editor registered under that id, reuses it when
' se_puede_abrir accepts it, and otherwise builds and registers a new one before showing and
' focusing it. The nueva_* routines, reached from menu clicks, always build a fresh editor with
' Integer.MinValue where a row id would go and register it before Show.
Imports DORSANIA.Cls
Imports DORSANIA.Utilidades
Imports System.ServiceModel
Imports RestSharp
Imports Newtonsoft.Json

Namespace Gui
Partial Public Class Operacion
    Inherits Form

    ''' <summary>
    ''' Precondition: the grid has cells named id, tipo_doc and, for some types, tipo, whose values
    ''' are converted implicitly to Integer or String on assignment. With several rows selected,
    ''' only SelectedRows(0) is opened.
    ''' </summary>
    Private Sub editar()
        ' An empty selection, for example after the Up key clears it, leaves nothing to open.
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Dim id As Integer = dgvLista.SelectedRows(0).Cells("id").Value
        ' tipo_doc is compared with TiposDocumento members, so the cell must hold the member's
        ' underlying integer value.
        Dim tipo_doc As Integer = dgvLista.SelectedRows(0).Cells("tipo_doc").Value

        ' Opens the editor for the first selected row only. Document types are grouped by the
        ' editor that handles them, so Cheque, Deposito, DebitoBanco and CreditoBanco all reach
        ' editar_transaccion. A code not listed here, including an unknown one, does nothing.
        Select Case tipo_doc

            Case TiposDocumento.NotaCreditoVenta

                editar_nota_venta(id)

            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta, TiposDocumento.FYDUCA, TiposDocumento.DTO2989
                editar_venta(id)

            Case TiposDocumento.Cheque, TiposDocumento.Deposito

                editar_transaccion(id)

            Case TiposDocumento.DebitoBanco, TiposDocumento.CreditoBanco

                editar_transaccion(id)

            Case TiposDocumento.Poliza

                editar_poliza(id)

            Case TiposDocumento.RetencionIvaRecibida, TiposDocumento.RetencionIvaEmitida

                editar_retencion(id)

            Case TiposDocumento.RetencionIsrRecibida

                editar_retencion_isr(id)

            Case TiposDocumento.RetencionIsrEmitida

                editar_retencion_isr_emitida(id)

            Case TiposDocumento.RetencionISRNoResidentes

                editar_retencion_isr_no_residentes(id)

            Case TiposDocumento.NotaCreditoCompra, TiposDocumento.NotaDebitoCompra

                editar_nota_compra(id)

            Case TiposDocumento.ReciboCompra, TiposDocumento.FacturaCompra, TiposDocumento.PolizaImportacion, TiposDocumento.FacturaEspecial

                editar_compra(id)

            Case TiposDocumento.Cotizacion

                editar_cotizacion(id)

            Case TiposDocumento.CompraDolares 'Compra en Dólares

                editar_compra_dolares(id)

            Case TiposDocumento.OrdenCompra 'Orden de Compra

                editar_orden_compra(id)

            Case TiposDocumento.BoletaSueldo 'Boleta de pago de sueldos

                editar_boleta_sueldo(id)
            ' Rows whose tipo_doc is Ninguno carry no document code, so the editor is chosen by
            ' the text in the tipo column instead. The strings must match exactly, accents and
            ' capitals included, and any other text opens nothing.
            Case TiposDocumento.Ninguno
                Dim tipo As String

                tipo = dgvLista.SelectedRows(0).Cells("tipo").Value

                Select Case tipo

                    Case "Ajuste"
                        editarAjuste(id)
                    Case "Recibo de Caja"
                        editarRecibo(id)
                    Case "Hoja de Trabajo"
                        editarHoja(id)
                    Case "Salida de Bodega"
                        editarSalidaBodega(id)
                    Case "Movimiento de Bodega"
                        editarMovimientoBodega(id)
                    Case "Entrega Venta"
                        editarEntrega(id)
                    Case "Recibo de Consignación"
                        editarReciboConsignacion(id)
                    Case "Devolución de Consignación"
                        editarDevolucionConsignacion(id)
                    Case "Conteo de Existencias"
                        editarConteo(id)
                    ' Dollar sales have no tipo_doc of their own here and reuse editar_venta, the
                    ' same routine that FacturaVenta rows reach.
                    Case "Venta en Dólares"
                        editar_venta(id)
                    Case "Anticipo de Sueldo"
                        editarAnticipoSueldo(id)
                    Case "Préstamo a Empleado"
                        editarPrestamoEmpleado(id)
                    Case "Recibo de Préstamo a Empleado"
                        editarReciboPrestamoEmpleado(id)
                    ' All three leave types share one editor. editarBoletaAusencia takes the leave
                    ' type from the stored record, not from this text.
                    Case "Boleta de Vacaciones", "Boleta de Suspensión IGSS", "Boleta de Licencia IGSS"
                        editarBoletaAusencia(id)

                End Select

        End Select

    End Sub

    ''' <summary>
    ''' A registered EditarNotaVenta for this id is shown again when se_puede_abrir accepts it.
    ''' Otherwise a new one is built with the id and registered, so the next call for the same id
    ''' finds it.
    ''' </summary>
    Private Sub editar_nota_venta(ByVal id As Integer)
        Dim referencia = hijos_notas_ventas.referencia(id)

        If IsNothing(referencia) Then
            referencia = hijos_notas_ventas.referencia(id)
        End If

        Dim hija = CType(referencia, EditarNotaVenta)

        If Not se_puede_abrir(hija) Then
            hija = New EditarNotaVenta(id)
            hijos_notas_ventas.registrar(hija)
        End If

        ' Show makes a new or hidden editor visible and Focus moves input to it, so a reused
        ' editor gets the user's attention instead of staying behind other windows.
        hija.Show()
        hija.Focus()
    End Sub


    ''' <summary>
    ''' hijos_ventas can hold either an EditarVenta or an EditarVentaOperacion under an id, so the
    ''' registered object is type-tested before it is cast. A Nothing reference fails the TypeOf
    ''' test and takes the second branch.
    ''' </summary>
    Private Sub editar_venta(ByVal id As Integer)
        If TypeOf hijos_ventas.referencia(id) Is EditarVenta Then
            Dim hija As EditarVenta = hijos_ventas.referencia(id)

            ' When an EditarVenta is registered but se_puede_abrir rejects it, the replacement is
            ' an EditarVentaOperacion, so from then on the id maps to that editor type.
            If Not se_puede_abrir(hija) Then
                ' False matches the flag nueva_venta passes and differs from the True used by
                ' nueva_venta_dolares. Both branches of this routine always pass False when
                ' building a new editor.
                Dim nueva_hija As New EditarVentaOperacion(id, False)
                hijos_ventas.registrar(nueva_hija)

                nueva_hija.Show()
                nueva_hija.Focus()
            Else
                hija.Show()
                hija.Focus()
            End If
        Else
            Dim hija = CType(hijos_ventas.referencia(id), EditarVentaOperacion)

            If Not se_puede_abrir(hija) Then
                hija = New EditarVentaOperacion(id, False)
                hijos_ventas.registrar(hija)
            End If

            hija.Show()
            hija.Focus()
        End If
    End Sub

    Private Sub editar_cotizacion(ByVal id As Integer)
        Dim hija = CType(hijos_cotizaciones.referencia(id), EditarCotizacion)

        If Not se_puede_abrir(hija) Then
            hija = New EditarCotizacion(id)
            hijos_cotizaciones.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    ''' <summary>
    ''' Cheque, Deposito, DebitoBanco and CreditoBanco rows are all looked up by id in the single
    ''' hijos_transacciones registry, whatever their bank document type.
    ''' </summary>
    Private Sub editar_transaccion(ByVal id As Integer)
        Dim hija = CType(hijos_transacciones.referencia(id), EditarTransaccion)

        If Not se_puede_abrir(hija) Then
            hija = New EditarTransaccion(id)
            hijos_transacciones.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editar_poliza(ByVal id As Integer)
        Dim hija = CType(hijos_polizas.referencia(id), EditarPoliza)

        If Not se_puede_abrir(hija) Then
            hija = New EditarPoliza(id)
            hijos_polizas.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    ''' <summary>
    ''' RetencionIvaRecibida and RetencionIvaEmitida rows both come here, and a new editor is always
    ''' built with False as its second argument. nueva_retencion_iva_emitida passes True.
    ''' </summary>
    Private Sub editar_retencion(ByVal id As Integer)
        Dim hija = CType(hijos_retenciones.referencia(id), EditarRetencion)

        If Not se_puede_abrir(hija) Then
            hija = New EditarRetencion(id, False)
            hijos_retenciones.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editar_retencion_isr(ByVal id As Integer)
        Dim hija = CType(hijos_retenciones_isr.referencia(id), EditarRetencionIsr)

        If Not se_puede_abrir(hija) Then
            hija = New EditarRetencionIsr(id)
            hijos_retenciones_isr.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editar_retencion_isr_emitida(ByVal id As Integer)
        Dim hija = CType(hijos_retenciones_isre.referencia(id), EditarRetencionIsrEmitida)

        If Not se_puede_abrir(hija) Then
            hija = New EditarRetencionIsrEmitida(id)
            hijos_retenciones_isre.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editar_retencion_isr_no_residentes(ByVal id As Integer)
        Dim hija = CType(hijos_retenciones_isr_no_residentes.referencia(id), EditarRetencionIsrNoResidentes)

        If Not se_puede_abrir(hija) Then
            hija = New EditarRetencionIsrNoResidentes(id)
            hijos_retenciones_isr_no_residentes.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editar_nota_compra(ByVal id As Integer)
        Dim hija = CType(hijos_notas_compras.referencia(id), EditarNotaCompra)

        If Not se_puede_abrir(hija) Then
            hija = New EditarNotaCompra(id)
            hijos_notas_compras.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    ''' <summary>
    ''' The tipo_doc values routed here do not by themselves choose the editor; the tipo text of the
    ''' selected row does. Precondition: the row that supplied id must still be SelectedRows(0),
    ''' because tipo is read again from the grid rather than passed in.
    ''' </summary>
    Private Sub editar_compra(ByVal id As Integer)
        Dim tipo As String

        tipo = dgvLista.SelectedRows(0).Cells("tipo").Value

        ' Each kind is looked up in its own registry: hijos_compras, hijos_gastos or
        ' hijos_fespeciales. If tipo matches none of CCompra, CGasto or CFacEspecial, the routine
        ' returns without opening anything.
        If tipo = CCompra Then
            Dim hija = CType(hijos_compras.referencia(id), EditarCompra)

            If Not se_puede_abrir(hija) Then
                hija = New EditarCompra(id)
                hijos_compras.registrar(hija)
            End If

            hija.Show()
            hija.Focus()
        ElseIf tipo = CGasto Then
            Dim hija = CType(hijos_gastos.referencia(id), EditarGasto)

            If Not se_puede_abrir(hija) Then
                hija = New EditarGasto(id)
                hijos_gastos.registrar(hija)
            End If

            hija.Show()
            hija.Focus()
        ElseIf tipo = CFacEspecial Then
            Dim hija = CType(hijos_fespeciales.referencia(id), EditarFacturaEspecial)

            If Not se_puede_abrir(hija) Then
                hija = New EditarFacturaEspecial(id)
                hijos_fespeciales.registrar(hija)
            End If

            hija.Show()
            hija.Focus()
        End If
    End Sub

    ''' <summary>
    ''' editar reaches this only through the tipo text Ajuste on a Ninguno row. nuevo_ajuste
    ''' registers its new editors in the same hijos_ajustes registry.
    ''' </summary>
    Private Sub editarAjuste(ByVal id As Integer)
        Dim hija = CType(hijos_ajustes.referencia(id), EditarAjuste)

        If Not se_puede_abrir(hija) Then
            hija = New EditarAjuste(id)
            hijos_ajustes.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editarRecibo(ByVal id As Integer)
        Dim hija = CType(hijos_recibo_caja.referencia(id), EditarReciboCaja)

        If Not se_puede_abrir(hija) Then
            hija = New EditarReciboCaja(id)
            hijos_recibo_caja.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editarHoja(ByVal id As Integer)
        Dim hija = CType(hijos_hojas.referencia(id), EditarHojaTrabajo)

        If Not se_puede_abrir(hija) Then
            hija = New EditarHojaTrabajo(id)
            hijos_hojas.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editarSalidaBodega(ByVal id As Integer)
        Dim hija = CType(hijos_salidas.referencia(id), EditarSalidaBodega)

        If Not se_puede_abrir(hija) Then
            hija = New EditarSalidaBodega(id)
            hijos_salidas.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editarMovimientoBodega(ByVal id As Integer)
        Dim hija = CType(hijos_movimientos.referencia(id), EditarMovimientoBodega)

        If Not se_puede_abrir(hija) Then
            hija = New EditarMovimientoBodega(id)
            hijos_movimientos.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editarEntrega(ByVal id As Integer)
        Dim hija = CType(hijos_entregas.referencia(id), EditarEntrega)

        If Not se_puede_abrir(hija) Then
            ' When an existing delivery is reopened from the list, the second constructor argument
            ' is always Nothing.
            hija = New EditarEntrega(id, Nothing)
            hijos_entregas.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    ''' <summary>
    ''' Dollar purchases arrive through tipo_doc CompraDolares, while dollar sales arrive through
    ''' the tipo text. Each uses its own registry.
    ''' </summary>
    Private Sub editar_compra_dolares(ByVal id As Integer)
        Dim hija = CType(hijos_compras_dolares.referencia(id), EditarCompraDolares)

        If Not se_puede_abrir(hija) Then
            hija = New EditarCompraDolares(id)
            hijos_compras_dolares.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editarReciboConsignacion(ByVal id As Integer)
        Dim hija = CType(hijos_recibos_consignacion.referencia(id), EditarReciboConsignacion)

        If Not se_puede_abrir(hija) Then
            hija = New EditarReciboConsignacion(id)
            hijos_recibos_consignacion.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editarDevolucionConsignacion(ByVal id As Integer)
        Dim hija = CType(hijos_devoluciones_consignacion.referencia(id), EditarDevolucionConsignacion)

        If Not se_puede_abrir(hija) Then
            hija = New EditarDevolucionConsignacion(id)
            hijos_devoluciones_consignacion.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editarConteo(ByVal id As Integer)
        Dim hija = CType(hijos_conteos.referencia(id), EditarConteo)

        If Not se_puede_abrir(hija) Then
            hija = New EditarConteo(id)
            hijos_conteos.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editar_orden_compra(ByVal id As Integer)
        Dim hija = CType(hijos_ordenes_compra.referencia(id), EditarOrdenCompra)

        If Not se_puede_abrir(hija) Then
            hija = New EditarOrdenCompra(id)
            hijos_ordenes_compra.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editar_boleta_sueldo(ByVal id As Integer)
        Dim hija = CType(hijos_boletas_sueldos.referencia(id), EditarBoletaSueldo)

        If Not se_puede_abrir(hija) Then
            hija = New EditarBoletaSueldo(id)
            hijos_boletas_sueldos.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    ''' <summary>
    ''' Reached only through the tipo text "Anticipo de Sueldo", while pay slips come through
    ''' tipo_doc BoletaSueldo. The two use separate registries, so their ids are looked up
    ''' independently.
    ''' </summary>
    Private Sub editarAnticipoSueldo(ByVal id As Integer)
        Dim hija = CType(hijos_boletas_sueldos_anticipos.referencia(id), EditarBoletaSueldoAnticipo)

        If Not se_puede_abrir(hija) Then
            hija = New EditarBoletaSueldoAnticipo(id)
            hijos_boletas_sueldos_anticipos.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editarPrestamoEmpleado(ByVal id As Integer)
        Dim hija = CType(hijos_prestamos.referencia(id), EditarPrestamoEmpleado)

        If Not se_puede_abrir(hija) Then
            hija = New EditarPrestamoEmpleado(id)
            hijos_prestamos.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    Private Sub editarReciboPrestamoEmpleado(ByVal id As Integer)
        Dim hija = CType(hijos_recibos_prestamos.referencia(id), EditarReciboPrestamoEmpleado)

        If Not se_puede_abrir(hija) Then
            hija = New EditarReciboPrestamoEmpleado(id)
            hijos_recibos_prestamos.registrar(hija)
        End If

        hija.Show()
        hija.Focus()
    End Sub

    ''' <summary>
    ''' BoletaAusencia(id) is constructed on every call, even when an open editor is reused. Its
    ''' tipo is what this routine hands to EditarBoletaAusencia when a new one has to be built.
    ''' </summary>
    Private Sub editarBoletaAusencia(ByVal id As Integer)
        Dim reg As New BoletaAusencia(id)
        Dim referencia = CType(hijos_boletas_ausencias.referencia(id), EditarBoletaAusencia)

        If Not se_puede_abrir(referencia) Then
            referencia = New EditarBoletaAusencia(reg.tipo, id)
            hijos_boletas_ausencias.registrar(referencia)
        End If

        referencia.Show()
        referencia.Focus()
    End Sub

    ''' <summary>
    ''' Unlike the editar_* routines, the nueva_* routines never look for an existing editor. Each
    ''' call creates, registers and shows another window without calling Focus, so two clicks give
    ''' two new-document editors.
    ''' </summary>
    Private Sub nueva_nota_venta()
        Dim hija As New EditarNotaVenta(Integer.MinValue)

        hijos_notas_ventas.registrar(hija)

        hija.Show()
    End Sub

    ''' <summary>
    ''' Uses hijos_notas_ventas_dte, a registry separate from the hijos_notas_ventas used by
    ''' nueva_nota_venta and editar_nota_venta.
    ''' </summary>
    Private Sub nuevaNotaVentaDTE()
        Dim hija As New EditarNotaVentaDTE(Integer.MinValue)

        hijos_notas_ventas_dte.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevo_ajuste()
        Dim hija As New EditarAjuste(Integer.MinValue)

        hijos_ajustes.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nueva_compra()
        Dim hija As New EditarCompra(Integer.MinValue)

        hijos_compras.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevo_gasto()
        Dim hija As New EditarGasto(Integer.MinValue)

        hijos_gastos.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevo_recibo()
        Dim hija As New EditarReciboCaja(Integer.MinValue)

        hijos_recibo_caja.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nueva_venta()
        Dim hija As New EditarVentaOperacion(Integer.MinValue, False)

        hijos_ventas.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nueva_transaccion()
        Dim hija As New EditarTransaccion(Integer.MinValue)

        hijos_transacciones.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nueva_poliza()
        Dim hija As New EditarPoliza(Integer.MinValue)

        hijos_polizas.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nueva_hoja()
        Dim hija As New EditarHojaTrabajo(Integer.MinValue)

        hijos_hojas.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nueva_salida()
        Dim hija As New EditarSalidaBodega(Integer.MinValue)

        hijos_salidas.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevo_movimiento()
        Dim hija As New EditarMovimientoBodega(Integer.MinValue)

        hijos_movimientos.registrar(hija)

        hija.Show()
    End Sub

    ''' <summary>
    ''' The Boolean is the only difference between the two IVA retention creators: False here, True
    ''' in nueva_retencion_iva_emitida. Both register in hijos_retenciones.
    ''' </summary>
    Private Sub nueva_retencion_iva_recibida()
        Dim hija As New EditarRetencion(Integer.MinValue, False)

        hijos_retenciones.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nueva_retencion_iva_emitida()
        Dim hija As New EditarRetencion(Integer.MinValue, True)

        hijos_retenciones.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nueva_retencion_isr()
        Dim hija As New EditarRetencionIsr(Integer.MinValue)

        hijos_retenciones_isr.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nueva_retencion_isr_emitida()
        Dim hija As New EditarRetencionIsrEmitida(Integer.MinValue)

        hijos_retenciones_isre.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nueva_retencion_isr_no_residentes()
        Dim hija As New EditarRetencionIsrNoResidentes(Integer.MinValue)

        hijos_retenciones_isr_no_residentes.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nueva_nota_compra()
        Dim hija As New EditarNotaCompra(Integer.MinValue)

        hijos_notas_compras.registrar(hija)

        hija.Show()
    End Sub

    ''' <summary>
    ''' The editor is registered before the IsDisposed check. A cotizacion editor that disposed
    ''' itself during construction therefore still goes into hijos_cotizaciones but is never shown;
    ''' Show on a disposed form would throw ObjectDisposedException.
    ''' </summary>
    Private Sub nueva_cotizacion()
        Dim hija As New EditarCotizacion(Integer.MinValue)

        hijos_cotizaciones.registrar(hija)

        If Not hija.IsDisposed Then
            hija.Show()
        End If
    End Sub

    ''' <summary>
    ''' Differs from nueva_venta only in the True flag. Both register in hijos_ventas, the registry
    ''' editar_venta reads.
    ''' </summary>
    Private Sub nueva_venta_dolares()
        Dim hija As New EditarVentaOperacion(Integer.MinValue, True)

        hijos_ventas.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nueva_compra_dolares()
        Dim hija As New EditarCompraDolares(Integer.MinValue)

        hijos_compras_dolares.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevoReciboConsignacion()
        Dim hija As New EditarReciboConsignacion(Integer.MinValue)

        hijos_recibos_consignacion.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevaDevolucionConsignacion()
        Dim hija As New EditarDevolucionConsignacion(Integer.MinValue)

        hijos_devoluciones_consignacion.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevoConteo()
        Dim hija As New EditarConteo(Integer.MinValue)

        hijos_conteos.registrar(hija)

        hija.Show()
    End Sub

    ''' <summary>
    ''' Here the IsDisposed check comes before registration, so a factura especial editor disposed
    ''' during construction is neither registered nor shown.
    ''' </summary>
    Private Sub nueva_factura_especial()
        Dim hija As New EditarFacturaEspecial(Integer.MinValue)

        If Not hija.IsDisposed Then
            hijos_fespeciales.registrar(hija)

            hija.Show()
        End If
    End Sub

    Private Sub nueva_orden_compra()
        Dim hija As New EditarOrdenCompra(Integer.MinValue)

        hijos_ordenes_compra.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevaBoletaSueldo()
        Dim hija As New EditarBoletaSueldo(Integer.MinValue)

        hijos_boletas_sueldos.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevaBoletaSueldoAnticipo()
        Dim hija As New EditarBoletaSueldoAnticipo(Integer.MinValue)

        hijos_boletas_sueldos_anticipos.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevoPrestamoEmpleado()
        Dim hija As New EditarPrestamoEmpleado(Integer.MinValue)

        hijos_prestamos.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevoReciboPrestamoEmpleado()
        Dim hija As New EditarReciboPrestamoEmpleado(Integer.MinValue)

        hijos_recibos_prestamos.registrar(hija)

        hija.Show()
    End Sub

    ''' <summary>
    ''' The three nuevaBoleta* routines differ only in the leave-type text passed first. All of them
    ''' register in hijos_boletas_ausencias, the registry editarBoletaAusencia searches by id.
    ''' </summary>
    Private Sub nuevaBoletaVacaciones()
        Dim hija As New EditarBoletaAusencia("Vacaciones", Integer.MinValue)

        hijos_boletas_ausencias.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevaBoletaLicenciaIGSS()
        Dim hija As New EditarBoletaAusencia("Licencia IGSS", Integer.MinValue)

        hijos_boletas_ausencias.registrar(hija)

        hija.Show()
    End Sub

    Private Sub nuevaBoletaSuspensionIGSS()
        Dim hija As New EditarBoletaAusencia("Suspensión IGSS", Integer.MinValue)

        hijos_boletas_ausencias.registrar(hija)

        hija.Show()
    End Sub

    ''' <summary>
    ''' Builds the status-bar summary: it counts the selected rows and sums their monto cells
    ''' through nz_decimal. For example, two rows of 1500 and -250.75 give "2 seleccionadas
    ''' 1,249.25", and a single row of -80 gives "1 seleccionada (80.00)".
    ''' </summary>
    Private Sub dgvLista_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvLista.SelectionChanged
        ' An empty selection blanks the label and skips mostrarSellosSeleccion, so that call runs
        ' only when at least one row is selected.
        If dgvLista.SelectedRows.Count = 0 Then
            ToolStripStatusLabel1.Text = ""
            Exit Sub
        End If

        Dim monto_seleccionado As Decimal = 0

        For Each r As DataGridViewRow In dgvLista.SelectedRows
            monto_seleccionado += nz_decimal(r.Cells("monto").Value)
        Next

        If dgvLista.SelectedRows.Count = 1 Then
            ToolStripStatusLabel1.Text = "1 seleccionada"
        Else
            ToolStripStatusLabel1.Text = String.Format("{0} seleccionadas", dgvLista.SelectedRows.Count)
        End If

        ' A total of exactly zero adds no amount, so the "0.00" third section of the format string
        ' is never reached. Positive totals print as 1,234.50 and negative ones as (1,234.50).
        If monto_seleccionado <> 0 Then
            ToolStripStatusLabel1.Text &= " " & monto_seleccionado.ToString("#,##0.00;(#,##0.00);0.00")
        End If

        mostrarSellosSeleccion()
    End Sub


    ''' <summary>
    ''' RowIndex -1 is the column header row, and double-clicking it must not open an editor. editar
    ''' opens SelectedRows(0), not e.RowIndex, so it relies on the click having selected the row.
    ''' </summary>
    Private Sub dgvLista_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        If e.RowIndex = -1 Then
            Exit Sub
        End If

        editar()
    End Sub

    ''' <summary>
    ''' This precondition applies to every key below: with no selected row, Return, Up and Delete
    ''' all do nothing.
    ''' </summary>
    Private Sub dgvLista_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Select Case e.KeyCode

            ' SuppressKeyPress stops the grid's own Enter handling, which would move the current
            ' cell down a row. The selection therefore stays on the row that was just opened.
            Case Keys.Return
                e.SuppressKeyPress = True
                editar()

            ' Up on the top row (Index 0) moves focus to txtBuscar with its text selected and
            ' clears the grid selection. On any other row the key is left to the grid.
            Case Keys.Up
                If dgvLista.SelectedRows(0).Index <= 0 Then
                    e.SuppressKeyPress = True
                    txtBuscar.Focus()
                    txtBuscar.SelectAll()
                    dgvLista.ClearSelection()
                End If

            ' One selected row is deleted through eliminar_uno with its id, tipo and tipo_doc
            ' cells. Two or more rows go to eliminar_varios, which takes no arguments and so must
            ' read the selection itself.
            Case Keys.Delete

                e.SuppressKeyPress = True

                With dgvLista
                    If dgvLista.SelectedRows.Count = 1 Then
                        eliminar_uno(.SelectedRows(0).Cells("id").Value, .SelectedRows(0).Cells("tipo").Value, .SelectedRows(0).Cells("tipo_doc").Value)
                    Else
                        eliminar_varios()
                    End If
                End With

        End Select
    End Sub

    ''' <summary>
    ''' inicializado guards the filter handlers, so changes made to these controls before it is set
    ''' never call filtrar.
    ''' </summary>
    Private Sub cbbDocumento_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbbDocumento.SelectedIndexChanged
        If Not inicializado Then
            Exit Sub
        End If

        filtrar()
    End Sub

    Private Sub cbbLote_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbbLote.SelectedIndexChanged
        If inicializado = False Then
            Exit Sub
        End If

        filtrar()
    End Sub

    ''' <summary>
    ''' Unlike the combo boxes, a date change calls cargar_lista before filtrar. Filtering therefore
    ''' runs on the reloaded list, not on the rows loaded before the change.
    ''' </summary>
    Private Sub dtFiltro_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dtFiltro.ValueChanged
        If Not inicializado Then
            Exit Sub
        End If

        cargar_lista()
        filtrar()
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only for menu items whose Click is attached with
    ''' AddHandler. TipoReferencia.desdeMenu maps the clicked item's Text to a reference type, and
    ''' hijos_referencias is keyed by that type's id, so each type reuses its own CodigosReferencia
    ''' window. Changing a menu caption changes the text desdeMenu receives.
    ''' </summary>
    Private Sub MenusReferencias_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim tipo_referencia = TipoReferencia.desdeMenu(CType(sender, ToolStripMenuItem).Text)
        Dim ref = CType(hijos_referencias.referencia(tipo_referencia.id), CodigosReferencia)

        If Not se_puede_abrir(ref) Then
            ref = New CodigosReferencia(tipo_referencia)
            hijos_referencias.registrar(ref)
        End If

        ref.Show()
        ref.Focus()
    End Sub

    ''' <summary>
    ''' Each menu handler only forwards to one nueva_* or nuevo* routine. The Handles clause, not
    ''' the handler's name, decides which item raises it: this one is raised by
    ''' NotaDeVentaToolStripMenuItem1.
    ''' </summary>
    Private Sub NotaVentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotaDeVentaToolStripMenuItem1.Click
        nueva_nota_venta()
    End Sub

    Private Sub AjusteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AjusteToolStripMenuItem.Click
        nuevo_ajuste()
    End Sub

    Private Sub CompraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompraToolStripMenuItem.Click
        nueva_compra()
    End Sub

    Private Sub EgresoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EgresoToolStripMenuItem.Click
        nuevo_gasto()
    End Sub

    Private Sub ReciboDeCajaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReciboDeCajaToolStripMenuItem.Click
        nuevo_recibo()
    End Sub

    Private Sub VentaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentaToolStripMenuItem.Click
        nueva_venta()
    End Sub

    Private Sub TransaccionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TransaccionToolStripMenuItem.Click
        nueva_transaccion()
    End Sub

    Private Sub PolizaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PolizaToolStripMenuItem.Click
        nueva_poliza()
    End Sub

    Private Sub HojasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HojasToolStripMenuItem.Click
        nueva_hoja()
    End Sub

    Private Sub SalidaDeBodegaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SalidaDeBodegaToolStripMenuItem.Click
        nueva_salida()
    End Sub

    Private Sub MovimientoDeBodegaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MovimientoDeBodegaToolStripMenuItem.Click
        nuevo_movimiento()
    End Sub

    ''' <summary>
    ''' Despite its name, this is raised by IVArecibidaToolStripMenuItem. The next handler, on
    ''' IVAEmitidaToolStripMenuItem, creates the issued variant.
    ''' </summary>
    Private Sub RetencionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IVArecibidaToolStripMenuItem.Click
        nueva_retencion_iva_recibida()
    End Sub

    Private Sub RetencionIvaEmitidaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IVAEmitidaToolStripMenuItem.Click
        nueva_retencion_iva_emitida()
    End Sub

    Private Sub RetenciónDeISRToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ISRRecibidaToolStripMenuItem.Click
        nueva_retencion_isr()
    End Sub

    Private Sub NotasComprasToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NotaDeProveedorToolStripMenuItem.Click
        nueva_nota_compra()
    End Sub

    Private Sub RetencionDeISREmitidaToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ISREmitidaToolStripMenuItem.Click
        nueva_retencion_isr_emitida()
    End Sub

    Private Sub VentaEnDolaresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VentaEnDolaresToolStripMenuItem.Click
        nueva_venta_dolares()
    End Sub

    Private Sub CompraEnDolaresToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CompraEnDolaresToolStripMenuItem.Click
        nueva_compra_dolares()
    End Sub

    Private Sub ReciboConsignaciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReciboConsignaciónToolStripMenuItem.Click
        nuevoReciboConsignacion()
    End Sub

    Private Sub DevoluciónConsignaciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DevoluciónConsignaciónToolStripMenuItem.Click
        nuevaDevolucionConsignacion()
    End Sub

    Private Sub ConteoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ConteoToolStripMenuItem.Click
        nuevoConteo()
    End Sub
    ''' <summary>
    ''' New facturas especiales go into hijos_fespeciales, the same registry the CFacEspecial branch
    ''' of editar_compra searches.
    ''' </summary>
    Private Sub FacturaEspecialToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FacturaEspecialToolStripMenuItem.Click
        nueva_factura_especial()
    End Sub

    Private Sub OrdenDeCompraToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OrdenDeCompraToolStripMenuItem.Click
        nueva_orden_compra()
    End Sub

    Private Sub BoletaDePagoDeSueldoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BoletaDePagoDeSueldoToolStripMenuItem.Click
        nuevaBoletaSueldo()
    End Sub

    ''' <summary>
    ''' Raised by AnticipoDeSueldoToolStripMenuItem. The new editor is registered in
    ''' hijos_boletas_sueldos_anticipos, which editarAnticipoSueldo searches when an "Anticipo de
    ''' Sueldo" row is reopened.
    ''' </summary>
    Private Sub BoletaDeAnticipoDeSueldoToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnticipoDeSueldoToolStripMenuItem.Click
        nuevaBoletaSueldoAnticipo()
    End Sub


End Class
End Namespace
