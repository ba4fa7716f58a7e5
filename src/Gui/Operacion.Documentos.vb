' Part of the document operations form. It turns a listed row's type label, or failing that its
' numeric document type, into a document object and deletes one or several selected documents
' after confirmation, reporting errors by message box. After a deletion it calls cargar_lista and
' then filtrar, so the grid is rebuilt under the filter chosen in the document, search and batch
' controls. It also enables menu items from the session's task permissions, sets the window title
' and opens or reuses one journal-line editor per entry id.
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.DOM
Imports DORSANIA.Exception
Imports DORSANIA.Dal
Namespace Gui
Partial Public Class Operacion
    Inherits Form

    ''' <summary>
    ''' The text label in tipo is checked first; the numeric tipo_doc is consulted only when no
    ''' label matches, and an unmapped pair yields Nothing.
    ''' </summary>
    Private Function get_documento(id, tipo, tipo_doc) As IOperable
        ' Labels must match exactly, accents included. For example, "Devolucion de Consignación"
        ' without the accent falls to the numeric branch.
        Select Case CStr(tipo)
            Case "Ajuste"
                Return New Ajuste(id)
            Case "Recibo de Caja"
                Return New ReciboCaja(id)
            Case "Hoja de Trabajo"
                Return New HojaTrabajo(id)
            Case "Salida de Bodega"
                Return New SalidaBodega(id)
            Case "Movimiento de Bodega"
                Return New MovimientoBodega(id)
            Case "Entrega Venta"
                Return New EntregaVenta(id)
            Case "Recibo de Consignación"
                Return New ReciboConsignacion(id)
            Case "Devolución de Consignación"
                Return New DevolucionConsignacion(id)
            Case "Conteo de Existencias"
                Return New Conteo(id)
                'Inicio RRHH
            Case "Anticipo de Sueldo"
                Return New BoletaSueldoAnticipo(id)
            Case "Préstamo a Empleado"
                Return New PrestamoTerceros(id)
            Case "Recibo de Préstamo a Empleado"
                Return New ReciboPrestamoTerceros(id)
            ' Three different absence slips share one class, so the label alone does not tell the
            ' class which kind of absence it holds.
            Case "Boleta de Suspensión IGSS", "Boleta de Licencia IGSS", "Boleta de Vacaciones"
                Return New BoletaAusencia(id)
                'Fin RRHH
            Case Else
                ' Numeric types are compared against the Tipo_Documento enumeration. A tipo_doc
                ' that CInt cannot convert raises an exception here instead of returning Nothing.
                Select Case CInt(tipo_doc)
                    ' All four invoice-like types map to Compra; regular, export and special
                    ' invoices are not told apart at this point.
                    Case Tipo_Documento.Facturas, Tipo_Documento.Sales_Invoices, Tipo_Documento.Constancia_de_Exportacion_Facturas,
                         Tipo_Documento.Facturas_Especiales
                        Return New Compra(id)
                    Case Tipo_Documento.NotaVenta
                        Return New NotaVenta(id)
                    ' Open and closed sales, consignment receipts and sale deliveries all load as
                    ' Venta when their text label did not already match one of the earlier cases.
                    Case Tipo_Documento.VentaAbierto, Tipo_Documento.VentaCerrado, Tipo_Documento.Recibos_de_Consignacion, Tipo_Documento.Entrega_de_Ventas
                        Return New Venta(id)
                    Case Tipo_Documento.Ingresos, Tipo_Documento.Egresos
                        Return New Transaccion(id)
                    Case Tipo_Documento.Notas_de_Debito, Tipo_Documento.Notas_de_Credito
                        Return New Transaccion(id)
                    Case Tipo_Documento.Poliza
                        Return New Poliza(id)
                    Case Tipo_Documento.Retenciones, Tipo_Documento.Retenciones_de_Sales
                        Return New Retencion(id)
                    Case Tipo_Documento.Retencion_de_Exportaciones_Pre_Impresa, Tipo_Documento.Retencion_de_Exportaciones_Computarizadas
                        Return New Retencion(id)
                    Case Tipo_Documento.Retenciones_y_pagos
                        Return New Retencion(id)
                    Case Tipo_Documento.Compras, Tipo_Documento.Notas_de_abono
                        Return New NotaCompra(id)
                    Case Tipo_Documento.Cotizacion
                        Return New Cotizacion(id)
                    Case Tipo_Documento.Registro_de_Compras_en_Dolares
                        Return New CompraDolares(id)
                    Case Tipo_Documento.Orden_de_Compra
                        Return New OrdenCompra(id)
                    Case Tipo_Documento.Boleta_de_Pago_de_Sueldo
                        Return New BoletaSueldo(id)
                    ' Callers get Nothing for any type not listed, so a new document type needs
                    ' its own case here.
                    Case Else
                        Return Nothing
                End Select
        End Select
    End Function
    ''' <summary>
    ''' Resolves the document through TipoDocumento.get_documento and shows its singular name and
    ''' number in the confirmation. Because the dialog offers only Yes and No, "not No" means Yes.
    ''' </summary>
    Private Sub eliminar_uno(id, tipo, tipo_doc)
        Dim operable = TipoDocumento.get_documento(id, tipo, tipo_doc)
        If DialogResult.No <> MessageBox.Show(String.Format(My.Resources.DeseaEliminar, operable.singular, operable.numero),
                                              Application.ProductName,
                                              MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try


                ' The list is reloaded and filtered only after a successful delete, so the removed
                ' row disappears while the user's current filter choices stay applied.
                operable.delete()
                cargar_lista()
                filtrar()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As ImpresoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As ProyectoCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex As System.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex As DORSANIA.Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' One confirmation covers every selected row. Each row's id, tipo and tipo_doc cells feed the
    ''' same resolver used for single deletion.
    ''' </summary>
    Private Sub eliminar_varios()
        If DialogResult.No <> MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "los documentos seleccionados"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            For Each fila As DataGridViewRow In dgvLista.SelectedRows
                Dim operable = TipoDocumento.get_documento(fila.Cells("id").Value, fila.Cells("tipo").Value, fila.Cells("tipo_doc").Value)
                Try

                    operable.delete()
                Catch ex As MesCerradoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    ' A closed month or a printed document stops the whole batch at once and skips
                    ' the reload. Rows deleted before it stay visible until the list is next
                    ' loaded.
                    Exit Sub
                Catch ex As ImpresoException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                Catch ex As ProyectoCerradoException
                    ' A closed project only reports the error and moves on to the next selected
                    ' row, unlike the two warnings above.
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Catch ex As System.Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Catch ex As IdNoEncontradoException

                Catch ex As DORSANIA.Dal.Exception
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try
            Next
            ' The reload and filter run once after the loop rather than per row, so the selection
            ' being iterated is not rebuilt mid-loop.
            cargar_lista()
            filtrar()
        End If
    End Sub
    ''' <summary>
    ''' Builds a DataView filter expression from up to three conditions. Each condition is appended
    ''' with a trailing " AND ", and the last one is trimmed afterwards.
    ''' </summary>
    Private Sub filtrar()
        Dim where As String = String.Empty
        If CStr(cbbDocumento.SelectedItem) <> "< todos >" Then
            where = "tipo =" & fix(CStr(cbbDocumento.SelectedItem), True) & " AND "
        End If
        If Not String.IsNullOrEmpty(txtBuscar.Text) Then
            ' Quotes are doubled and the LIKE wildcard characters are wrapped in brackets so they
            ' match literally. "[" must be replaced first, or the brackets added for "*" and "%"
            ' would be escaped again. Example: "50%" becomes "50[%]".
            Dim buscar As String = txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]")
            where += "(numero like " & "'*" & buscar & "*' OR nombre Like '*" & buscar & "*') AND "
        End If
        If CStr(cbbLote.SelectedItem) <> "< todos >" Then
            where &= "lote_operacion =" & fix(CStr(cbbLote.SelectedItem), True) & " AND "
        End If
        If Not String.IsNullOrEmpty(where) Then
            ' Drops the final " AND " (5 characters). For example, "(numero like '*a*' OR nombre
            ' Like '*a*') AND " ends at the closing parenthesis.
            where = where.Remove(where.Length - 5, 5)
        End If
        ' An empty string clears the filter so every loaded row shows. The selection is cleared
        ' afterwards so no filtered-in row starts selected.
        binding_source.Filter = where
        dgvLista.ClearSelection()
    End Sub
    ''' <summary>
    ''' Each menu item is enabled from one or more task permissions of the current session. Items
    ''' copied from another item must stay below the item they copy.
    ''' </summary>
    Private Sub dar_permisos()
        Dim Permitidos As Permiso = Sesion.permitidos
        AjusteToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.Ajustes)
        ' Bank transactions also need at least one bank account listed for today. Because `And`
        ' does not short-circuit, the account list is always queried, even when neither permission
        ' is held.
        TransaccionToolStripMenuItem.Enabled = CuentaBancaria.lista(Date.Now).Rows.Count > 0 And (Permitidos.tareaPermitida(Tarea.Tareas.CuentasBancos) OrElse Permitidos.tareaPermitida(Tarea.Tareas.TransaccionesBancos))
        ' Importing bank transactions follows exactly the same rule as creating them.
        ImportarTransaccionesBancariasToolStripMenuItem.Enabled = TransaccionToolStripMenuItem.Enabled
        DocumentosSATToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.Caja) Or Permitidos.tareaPermitida(Tarea.Tareas.Gastos)
        CompraToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.Compras)
        EgresoToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.Gastos)
        NotaVentaToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.NotasVentas)
        ReciboDeCajaToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.CajaGeneral) OrElse Permitidos.tareaPermitida(Tarea.Tareas.Caja)
        ' Sales share the cash-receipt permissions, either general cash or cash.
        VentaToolStripMenuItem.Enabled = ReciboDeCajaToolStripMenuItem.Enabled
        HojasToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.HojasTrabajo)
        SalidaDeBodegaToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.SalidasBodega)
        PolizaToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.PolizasContables)
        MovimientoDeBodegaToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.MovimientosBodega)
        IVArecibidaToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.RetencionesRecibidas)
        ISRRecibidaToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.RetencionesRecibidas)
        IVAEmitidaToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.RetencionesEmitidas)
        ISREmitidaToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.RetencionesEmitidas)
        ISRNoResidentesToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.RetencionesEmitidas)
        NotaDeProveedorToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.NotasCompras)
        ' This value is overwritten further down, where the item copies the Excel item's enabled
        ' state.
        ImportarToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.ImportarDocumentos)
        CotizacionToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.Cotizaciones)
        VentaEnDolaresToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.VentasDolares)
        CompraEnDolaresToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.ComprasDolares)
        ReciboConsignaciónToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.RecibosConsignacion)
        DevoluciónConsignaciónToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.DevolucionesConsignacion)
        ConteoToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.Conteo)
        FacturaEspecialToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.FacturasEspeciales)
        OrdenDeCompraToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.OrdenesCompra)
        BoletaDePagoDeSueldoToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos)
        PréstamoAEmpleadoToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.PrestamosTerceros)
        ReciboPréstamoEmpleadoToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.ReciboPrestamoTerceros)
        AnticipoDeSueldoToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos)
        VacacionesToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.BoletasVacaciones)
        LicenciaIGSSToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.BoletasIGSS)
        SuspensiónIGSSToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.BoletasIGSS)

        CategoriasToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.CategoriasGastos)
        MotivosDeAjustesToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.MotivosAjustes)
        ProveedoresTarjetasToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.ProveedoresTarjeta)
        EncargadosServiciosToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.EncargadosServicios)
        CategoriasDeServicioToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.CategoriasServicios)
        BodegasToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.Bodegas)
        MesesAbiertosToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.MesesAbiertos)
        SeriesToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.SeriesVentas)
        VencimientosToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.Vencimientos)
        SellosDeDocumentosToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.Sellos)

        ' All four accounting-entry actions depend on the single journal-entries permission.
        AbrirEnSelecciónToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.PartidasContables)
        ImprimirPolizasToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.PartidasContables)
        ImprimirSeleccionToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.PartidasContables)
        GenerarPolizasToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.PartidasContables)

        GenerarToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos)
        ImportarHojasDeTrabajoToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.ImportarHojas)

        ' `Or` evaluates both permission checks; either one is enough to enable the Excel export
        ' items copied below.
        ExcelToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.CajaGeneral) Or Permitidos.tareaPermitida(Tarea.Tareas.Caja)
        ExcelDeDetalleDeVentasToolStripMenuItem.Enabled = ExcelToolStripMenuItem.Enabled
        ImportarToolStripMenuItem.Enabled = ExcelToolStripMenuItem.Enabled
        ExcelDeFacturasEspecialesToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.FacturasEspeciales)
        ' Unlike the items above, this import requires both the expenses and the supplier-notes
        ' permissions.
        ExcelDeComprasDeAgenciaVirtualToolStripMenuItem.Enabled = Permitidos.tareaPermitida(Tarea.Tareas.Gastos) And Permitidos.tareaPermitida(Tarea.Tareas.NotasCompras)
    End Sub

    ''' <summary>
    ''' Fills the qry_operacion resource pattern, passing the date to its first placeholder and the
    ''' user to its second, each after fix. Being Shared, it needs no form instance.
    ''' </summary>
    Public Shared Function operacion_datos(ByVal fecha As Date, usuario As String) As String
        Return String.Format(My.Resources.qry_operacion, fix(fecha, True), fix(usuario, True))
    End Function

    ''' <summary>
    ''' The company name is added to the title only when Empresa.unica is False.
    ''' </summary>
    Private Sub actualizar_titulo()
        If Empresa.unica Then
            Me.Text = "Operación de Documentos"
        Else
            Me.Text = "Operación de Documentos - " & Sesion.empresa.nombre
        End If
    End Sub

    ''' <summary>
    ''' Opens at most one journal-line editor per entry id and does nothing when nz_integer of
    ''' tipodoc equals Nothing.
    ''' </summary>
    Private Sub editarPartida(id As Integer, tipodoc As Object)
        If nz_integer(tipodoc) <> Nothing Then
            ' hijos_partidas holds the editors already opened, keyed by id. When se_puede_abrir
            ' rejects the cached form, a fresh editor is built.
            Dim editar_frm As EditarLineasPoliza = hijos_partidas.referencia(id)
            If Not se_puede_abrir(editar_frm) Then
                ' If no accounting document resolves for this id and type, no editor opens and
                ' nothing is registered.
                If Not IsNothing(TipoDocumento.get_documento_conta(id, tipodoc)) Then
                    editar_frm = New EditarLineasPoliza(TipoDocumento.get_documento_conta(id, tipodoc))
                    ' Registering the new editor lets a later call with the same id find and reuse
                    ' it through referencia.
                    hijos_partidas.registrar(editar_frm)
                    editar_frm.Show()
                    editar_frm.Focus()
                End If
            Else
                ' An existing usable editor is brought forward instead of opening a duplicate
                ' window.
                editar_frm.Show()
                editar_frm.Focus()
            End If
        End If
    End Sub
End Class
End Namespace
