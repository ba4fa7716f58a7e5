' Handles the search form's menu, button and grid events. Smaller handlers total and label the
' selected rows, complete a date range, open accounting entries and account windows, duplicate
' sales, and drive document seals through the form's helper methods. The two batch actions,
' emailing sales and certifying them electronically, walk the selected rows one at a time and
' highlight the current row. Each sale is rendered with rptVenta through ReportManager1 and
' exported to the path returned by Fel.ventaPDF. While rendering, parametrosImpresionVenta is
' attached to the report's GetReportParameter event and reads the sale from the report's venta
' property, so that property must be set before RenderDocument. Voucher printing binds a DataTable
' built from the selection as the Datos source, and opens a preview when ImpresionPolizas finishes
' rendering.
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Export.Pdf

Namespace Gui
Partial Public Class Busqueda
    Inherits Form

    ''' <summary>
    ''' Duplicates each selected row whose document resolves to a Venta by calling
    ''' crear_siguiente(True) on a newly loaded instance. Rows of other document types are passed
    ''' over without notice.
    ''' </summary>
    Private Sub DuplicarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles DuplicarToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub

        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim id As Integer = CInt(row.Cells("id").Value)
            If TypeOf TipoDocumento.get_documento(id, row.Cells("tipo").Value, row.Cells("tipo_doc").Value) Is Venta Then
                Dim venta As New Venta(id)
                venta.crear_siguiente(True)
            End If
        Next

        MessageBox.Show("Ventas duplicadas con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Fills the end date only when a start date exists and the end is still blank, so a range the
    ''' user typed is never overwritten. A start on the 1st takes the end from
    ''' Utilidades.ultimo_dia_mes for that month and year. Any other day, such as the 15th, gives a
    ''' one-day range from the 15th to the 15th.
    ''' </summary>
    Private Sub txtFechaDel_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtFechaDel.Validated
        If Not String.IsNullOrEmpty(txtFechaDel.Text) AndAlso String.IsNullOrEmpty(txtFechaAl.Text) Then
            If txtFechaDel.Fecha.Day = 1 Then
                'el mes completo
                txtFechaAl.set_fecha(Utilidades.ultimo_dia_mes(txtFechaDel.Fecha.Month, txtFechaDel.Fecha.Year))
            Else
                'modificado para datos parciales
                txtFechaAl.set_fecha(txtFechaDel.Fecha)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Keeps labelSeleccion in step with the grid selection: it shows the number of selected rows
    ''' plus the sum of their monto cells, then refreshes the seal display for the new selection.
    ''' </summary>
    Private Sub dgvLista_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles dgvLista.SelectionChanged
        If dgvLista.SelectedRows.Count = 0 Then
            labelSeleccion.Text = ""
            Exit Sub
        End If

        Dim total As Decimal = 0

        For Each row As DataGridViewRow In dgvLista.SelectedRows
            ' Each amount goes through Utilidades.nz_decimal before it is added, rather than being
            ' cast directly from the cell.
            total += Utilidades.nz_decimal(row.Cells("monto").Value)
        Next

        labelSeleccion.Text = If(dgvLista.SelectedRows.Count = 1, "1 seleccionada", String.Format("{0} seleccionadas", dgvLista.SelectedRows.Count))
        ' The total is appended only when it is non-zero, and negatives show in parentheses. Rows
        ' of 1,500 and -2,000 give "2 seleccionadas (500.00)".
        If total <> 0 Then
            labelSeleccion.Text &= " " & total.ToString("#,##0.00;(#,##0.00);0.00")
        End If

        mostrarSellosSeleccion()
    End Sub

    ''' <summary>
    ''' Passes the menu item's Checked state straight to actualizarSellos, which switches the seal
    ''' feature on or off.
    ''' </summary>
    Private Sub SellosDeDocumentosToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles SellosDeDocumentosToolStripMenuItem.Click
        actualizarSellos(SellosDeDocumentosToolStripMenuItem.Checked)
    End Sub

    ''' <summary>
    ''' Sealing and removing seals act on the current selection and do nothing when no row is
    ''' selected.
    ''' </summary>
    Private Sub btnSellar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSellar.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        sellarSeleccion()
    End Sub

    Private Sub btnQuitarSellos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuitarSellos.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        quitarSellosSeleccion()
    End Sub

    ''' <summary>
    ''' ItemCheck fires before the item's checked state changes, so the refresh is queued with
    ''' BeginInvoke. It then runs after this handler returns, when the list filter and the seal
    ''' display can read the updated checks.
    ''' </summary>
    Private Sub chklstFiltrarSellos_ItemCheck(ByVal sender As Object, ByVal e As ItemCheckEventArgs) Handles chklstFiltrarSellos.ItemCheck
        Me.BeginInvoke(New MethodInvoker(
                       Sub()
                           actualizar_lista()
                           mostrarSellosSeleccion()
                       End Sub))
    End Sub

    ''' <summary>
    ''' Opens an accounting entry editor for each selected row, but only for sessions allowed the
    ''' PartidasContables task. Without that permission the click does nothing.
    ''' </summary>
    Private Sub AbrirSelecciónToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AbrirSelecciónToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.PartidasContables) Then Exit Sub

        For Each row As DataGridViewRow In dgvLista.SelectedRows
            editarPartida(CInt(row.Cells("id").Value), row.Cells("tipo_doc").Value)
        Next
    End Sub

    ''' <summary>
    ''' For each selected row whose accounting document implements ICuentaCorriente, brings up its
    ''' AsociadosComprasVentas window. Other documents are skipped.
    ''' </summary>
    Private Sub CuentaCorrienteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CuentaCorrienteToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Exit Sub
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim id As Integer = CInt(row.Cells("id").Value)
            Dim tipo_doc As Integer = CInt(row.Cells("tipo_doc").Value)

            Dim doc As ICuentaCorriente = TryCast(TipoDocumento.get_documento_conta(id, tipo_doc), ICuentaCorriente)
            If IsNothing(doc) Then Continue For

            ' Windows are tracked in hijos_asociados by document id, so a second click on the same
            ' row reuses the open window. A new window is created and registered only when
            ' se_puede_abrir rejects the stored reference.
            Dim ac As AsociadosComprasVentas = hijos_asociados.referencia(id)
            If Not Utilidades.se_puede_abrir(ac) Then
                ac = New AsociadosComprasVentas(doc, Nothing, Integer.MinValue)
                hijos_asociados.registrar(ac)
                ac.Show()
                ac.Focus()
            Else
                ac.Show()
                ac.Focus()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Emails PDFs of the selected sales invoices and receipts one at a time, reports progress in
    ''' labelSeleccion and ends with a summary.
    ''' </summary>
    Private Sub EnviarVentasPorCorreoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles EnviarVentasPorCorreoToolStripMenuItem.Click
        ' This check runs before anything else, so with no PDF folder set the selection is ignored
        ' and only the notice appears.
        If String.IsNullOrEmpty(Sesion.parametros.pdf_fel_carpeta) Then
            MessageBox.Show("Para enviar facturas por correo, debe configurar una carpeta para guardar los PDF de las facturas. La carpeta se configura en la pantalla Parámetros Generales desde el menú inicial.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        If dgvLista.SelectedRows.Count = 0 Then Return
        Cursor = Cursors.WaitCursor

        Dim exportFilter As New PdfExportFilter

        ' The menu item stays disabled for the whole batch so it cannot be started again while the
        ' loop and its dialogs are running.
        EnviarVentasPorCorreoToolStripMenuItem.Enabled = False

        Dim original_color As Color = dgvLista.DefaultCellStyle.SelectionBackColor
        Dim selected_color_ventas As Color = Color.LightBlue
        Dim enviadas As Integer = 0
        Dim procesadas As Integer = 0
        Dim total As Integer = dgvLista.SelectedRows.Count
        Dim respuesta As ReenviarVenta.Respuesta = ReenviarVenta.Respuesta.Pendiente

        ' Walks SelectedRows from its last entry down to the first. Rows are only read, never
        ' removed, so the order only decides which sale is handled first.
        For i As Integer = dgvLista.SelectedRows.Count - 1 To 0 Step -1
            Dim row As DataGridViewRow = dgvLista.SelectedRows.Item(i)
            Dim tipo As Integer = CInt(row.Cells("tipo_doc").Value)

            ' Rows that are not sales invoices or receipts are skipped before counting, so they
            ' are included in the selected total but not in processed.
            If tipo <> TiposDocumento.FacturaVenta And tipo <> TiposDocumento.ReciboVenta Then Continue For

            Dim venta As New Venta(CInt(row.Cells("id").Value))
            Dim serie As SerieVenta = venta.ref_serie

            ' The current row is tinted light blue and scrolled into view. Every exit path below
            ' restores original_color.
            row.DefaultCellStyle.SelectionBackColor = selected_color_ventas
            dgvLista.FirstDisplayedScrollingRowIndex = row.Index
            procesadas += 1
            ' procesadas already includes this sale, so the label subtracts one. On the third sale
            ' after one successful send, it reads 2 processed, 1 sent and 1 not sent.
            labelSeleccion.Text = "Procesando la venta " & venta.get_numero_completo(False) &
                " - " & String.Format("{0} líneas seleccionadas, {1} procesadas, {2} enviadas, {3} no enviadas.",
                       total.ToString, (procesadas - 1).ToString, enviadas.ToString, (procesadas - 1 - enviadas).ToString)

            ' Annulled sales count as processed but are neither rendered nor sent.
            If venta.anulado Then
                row.DefaultCellStyle.SelectionBackColor = original_color
                Continue For
            End If

            ' A sale in an electronic series needs certification before its PDF is made.
            ' Uncertified sales are reported and skipped.
            If serie.es_electronica And Not venta.get_certificada(serie.es_electronica) Then
                MessageBox.Show(String.Format("No se pudo generar PDF de la venta {0} porque no está certificada.", venta.get_numero_completo(False)), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                row.DefaultCellStyle.SelectionBackColor = original_color
                Continue For
            End If

            'preguntar si ya fue enviada y si se quiere reenviar
            If venta.enviada_por_correo <> New Date Then
                If respuesta = ReenviarVenta.Respuesta.TodoNo Then
                    row.DefaultCellStyle.SelectionBackColor = original_color
                    Continue For
                ElseIf respuesta = ReenviarVenta.Respuesta.Pendiente Then
                    Dim mensaje As String = String.Format("La venta {0} ya fue enviada por correo el {1} por el usuario {2}." & vbCrLf & "¿Desea reenviarla?", venta.get_numero_completo(False), venta.enviada_por_correo.ToString("dd/MM/yyyy"), venta.enviada_por_correo_usuario)
                    Using resp As New ReenviarVenta(mensaje)
                    resp.ShowDialog(Me)
                    If ReenviarVenta.Respuesta.No = resp.Seleccionado Then
                        row.DefaultCellStyle.SelectionBackColor = original_color
                        Continue For
                    ElseIf ReenviarVenta.Respuesta.TodoNo = resp.Seleccionado Then
                        respuesta = ReenviarVenta.Respuesta.TodoNo
                        row.DefaultCellStyle.SelectionBackColor = original_color
                        Continue For
                    ElseIf ReenviarVenta.Respuesta.TodoSi = resp.Seleccionado Then
                        respuesta = ReenviarVenta.Respuesta.TodoSi
                    End If
                    End Using
                End If
            End If

            ' Each sale gets its own report. venta must be assigned before rendering because
            ' parametrosImpresionVenta reads it from the sender.
            Dim rptVenta As New rptVenta
            Dim InlineVenta As New PerpetuumSoft.Reporting.Components.InlineReportSlot

            rptVenta.venta = venta
            AddHandler rptVenta.GetReportParameter, AddressOf parametrosImpresionVenta

            Try
            ' Electronic series use template_fel; other series use template_formato, which also
            ' receives the InlineReportSlot.
            If serie.es_electronica Then
                venta.template_fel(ReportManager1, rptVenta)
            Else
                venta.template_formato(ReportManager1, rptVenta, InlineVenta)
            End If

            rptVenta.RenderDocument()

                ' The PDF is written to Fel.ventaPDF(venta). The first time this happens, the sale
                ' is marked printed and saved.
                exportFilter.Export(rptVenta.Document, Fel.ventaPDF(venta), False)
                If Not venta.impresa Then
                    venta.impresa = True
                    venta.update(False)
                End If
            Catch ex As Exception
                ' A rendering or export failure skips the email for this sale. The Finally block
                ' still runs before Continue For takes effect.
                MessageBox.Show(String.Format("Error al generar PDF de la venta {0}:", venta.get_numero_completo(False)) & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                row.DefaultCellStyle.SelectionBackColor = original_color
                Continue For
            Finally
                ' Detaching and disposing in Finally releases each report whether the export
                ' succeeded or not.
                RemoveHandler rptVenta.GetReportParameter, AddressOf parametrosImpresionVenta
                rptVenta.Dispose()
            End Try

            ' When the sale has no emailFEL address, the user is asked for one. An accepted
            ' address is also saved on the client as email_contacto_cobros.
            Dim email = venta.emailFEL
            If String.IsNullOrEmpty(email) Then
                Dim dlgc As New SeleccionarCorreo("", Nothing)
                dlgc.Text = String.Format("Enviar {0} al correo...", venta.get_numero_completo(False))
                If dlgc.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    email = dlgc.correo
                    Dim cli As Contacto = venta.ref_cliente
                    If Not IsNothing(cli) Then
                        cli.email_contacto_cobros = email
                        cli.update()
                    End If
                Else
                    ' Cancelling the dialog skips the sale. email is still empty here, so the
                    ' message shows no address.
                    MessageBox.Show(String.Format("No se pudo enviar correo de la venta {0}, dirección de correo inválida: {1}.", venta.get_numero_completo(False), email), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    row.DefaultCellStyle.SelectionBackColor = original_color
                    Continue For
                End If
            End If

            ' enviadas rises only when enviarCorreo returns normally. Format, missing-file and
            ' SMTP errors are reported and move on to the next row, and Finally restores the row
            ' colour on every path.
            Try
                labelSeleccion.Text = "Enviando por correo la venta " & venta.get_numero_completo(False)
                venta.enviarCorreo(email)
                enviadas += 1
            Catch ex As FormatException
                MessageBox.Show(String.Format("No se pudo enviar correo de la venta {0}, dirección de correo inválida: {1}." & vbCrLf & ex.Message, venta.get_numero_completo(False), email), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Continue For
            Catch ex As IO.FileNotFoundException
                MessageBox.Show(String.Format("No se encontró el PDF, abra la venta {0}, presione Imprimir para generarlo y luego vuelva a intentar enviar por correo.", venta.get_numero_completo(False)), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Continue For
            Catch ex As Net.Mail.SmtpException
                MessageBox.Show(String.Format("No se pudo enviar correo de la venta {0} al correo {1}." & vbCrLf & vbCrLf & ex.Message, venta.get_numero_completo(False), email), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Continue For
            Finally
                row.DefaultCellStyle.SelectionBackColor = original_color
            End Try
        Next

        EnviarVentasPorCorreoToolStripMenuItem.Enabled = True
        labelSeleccion.Text = ""
        Cursor = Cursors.Default

        ' Not sent is processed minus sent, so annulled, uncertified, declined and failed sales
        ' all fall into that count.
        MessageBox.Show(String.Format("{0} líneas seleccionadas, {1} procesadas, {2} enviadas, {3} no enviadas.", total.ToString, procesadas.ToString, enviadas.ToString, (procesadas - enviadas).ToString), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Certifies the selected electronic sales invoices and receipts that are not yet certified,
    ''' writes the returned series and number into the grid, and then generates each PDF.
    ''' </summary>
    Private Sub CertificarVentasToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CertificarVentasToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then Return
        Cursor = Cursors.WaitCursor

        Dim exportFilter As New PdfExportFilter

        CertificarVentasToolStripMenuItem.Enabled = False

        Dim original_color As Color = dgvLista.DefaultCellStyle.SelectionBackColor
        Dim selected_color_ventas As Color = Color.LightBlue
        Dim certificadas As Integer = 0
        Dim total As Integer = dgvLista.SelectedRows.Count
        Dim procesadas As Integer = 0

        For i As Integer = dgvLista.SelectedRows.Count - 1 To 0 Step -1
            Dim row As DataGridViewRow = dgvLista.SelectedRows.Item(i)
            Dim tipo As Integer = CInt(row.Cells("tipo_doc").Value)

            If tipo <> TiposDocumento.FacturaVenta And tipo <> TiposDocumento.ReciboVenta Then Continue For
            ' procesadas is raised right after the type check, so non-electronic and already
            ' certified sales count as processed but not certified.
            procesadas += 1

            Dim venta As New Venta(CInt(row.Cells("id").Value))
            Dim serie As SerieVenta = venta.ref_serie

            row.DefaultCellStyle.SelectionBackColor = selected_color_ventas
            dgvLista.FirstDisplayedScrollingRowIndex = row.Index
            labelSeleccion.Text = "Procesando la venta " & venta.get_numero_completo(False) & " - " &
                String.Format("{0} seleccionadas, {1} procesadas, {2} certificadas, {3} no certificadas.",
                total.ToString, (procesadas - 1).ToString, certificadas.ToString, (procesadas - 1 - certificadas).ToString)
            ' The loop keeps the UI thread busy, so Refresh repaints the highlight and label now
            ' instead of when the batch ends.
            Refresh()

            If Not serie.es_electronica Then
                row.DefaultCellStyle.SelectionBackColor = original_color
                Continue For
            End If

            If venta.get_certificada(serie.es_electronica) Then
                row.DefaultCellStyle.SelectionBackColor = original_color
                Continue For
            End If

            Try
                ' certificarFEL receives the type computed by Nit for the sale's NIT. After
                ' success, the grid shows electronic and internal values side by side; FEL series
                ' "ABC" with internal series "A" shows "ABC/A".
                venta.certificarFEL(New Nit(venta.nit).tipo)
                certificadas += 1
                row.Cells("serie").Value = String.Format("{0}/{1}", venta.fel_serie, venta.serie)
                row.Cells("numero").Value = String.Format("{0}/{1}", venta.fel_numero, venta.numero)
                Refresh()
            Catch ex As Exception
                ' A failed certification is shown with an Information icon, and the sale moves on
                ' without a PDF.
                MessageBox.Show(String.Format("No se pudo certificar la venta {0}:", venta.get_numero_completo(False)) & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                row.DefaultCellStyle.SelectionBackColor = original_color
                Refresh()
                Continue For
            End Try

            'imprimir
            Dim rptVenta As New rptVenta
            Dim inlineVenta As New PerpetuumSoft.Reporting.Components.InlineReportSlot
            rptVenta.venta = venta
            AddHandler rptVenta.GetReportParameter, AddressOf parametrosImpresionVenta

            Try
            ' Non-electronic series were skipped above, so template_fel is the branch taken here.
            If serie.es_electronica Then
                venta.template_fel(ReportManager1, rptVenta)
            Else
                venta.template_formato(ReportManager1, rptVenta, inlineVenta)
            End If

            rptVenta.RenderDocument()
                exportFilter.Export(rptVenta.Document, Fel.ventaPDF(venta), False)
                If Not venta.impresa Then
                    venta.impresa = True
                    venta.update(False)
                End If

                row.DefaultCellStyle.SelectionBackColor = original_color
                Refresh()
            Catch ex As Exception
                ' A PDF failure is reported, but the sale was already counted in certificadas.
                MessageBox.Show(String.Format("Error al generar PDF de la venta {0}:", venta.get_numero_completo(False)) & vbCrLf & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                row.DefaultCellStyle.SelectionBackColor = original_color
                Refresh()
                Continue For
            Finally
                RemoveHandler rptVenta.GetReportParameter, AddressOf parametrosImpresionVenta
                rptVenta.Dispose()
            End Try
        Next

        CertificarVentasToolStripMenuItem.Enabled = True
        labelSeleccion.Text = ""
        Cursor = Cursors.Default

        MessageBox.Show(String.Format("{0} seleccionadas, {1} procesadas, {2} certificadas, {3} no certificadas.", total.ToString, procesadas.ToString, certificadas.ToString, (procesadas - certificadas).ToString), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Fills the report parameters for one sale, taking it from the rptVenta that raised the event.
    ''' Templates that declare no parameters return immediately.
    ''' </summary>
    Private Sub parametrosImpresionVenta(ByVal sender As Object, ByVal e As GetReportParameterEventArgs)
        If e.Parameters.Count = 0 Then
            Exit Sub
        End If

        Dim rptVenta As rptVenta = CType(sender, rptVenta)
        Dim venta As Venta = rptVenta.venta

        ' Parameters are set by name. A name the template lacks shows up as a
        ' NullReferenceException, which is reported once below, and every assignment after it is
        ' left undone.
        Try
            e.Parameters("empresa").Value = Sesion.empresa.nombre
            e.Parameters("razon").Value = Sesion.empresa.razon
            e.Parameters("nit").Value = Sesion.empresa.nit

            ' Address and establishment fall back to the company's values when the sale's own
            ' value is empty.
            Dim direccion As String = venta.direccion_fiscal
            If String.IsNullOrEmpty(direccion) Then
                direccion = Sesion.empresa.direccion_fiscal
            End If

            e.Parameters("direccion").Value = direccion

            Dim establecimiento As String = venta.establecimiento.ToString
            If String.IsNullOrEmpty(establecimiento) Then
                establecimiento = Sesion.empresa.establecimiento.ToString
            End If

            e.Parameters("establecimiento").Value = establecimiento

            e.Parameters("uuid").Value = venta.fel_uuid
            e.Parameters("serie_sat").Value = venta.fel_serie
            e.Parameters("numero_sat").Value = venta.fel_numero
            e.Parameters("nit_certificador").Value = venta.fel_nit_certificador
            e.Parameters("nombre_certificador").Value = venta.fel_nombre_certificador
            e.Parameters("timestamp_certificador").Value = venta.fel_timestamp_certificador.ToString("yyyy-MM-dd HH:mm:ss")

            e.Parameters("serie").Value = venta.serie
            e.Parameters("numero").Value = venta.numero
            e.Parameters("emision").Value = venta.fecha_emision.ToString("dd/MM/yyyy")
            e.Parameters("nit_cliente").Value = venta.nit
            e.Parameters("telefono_cliente").Value = venta.telefono
            e.Parameters("nombre_cliente").Value = venta.nombre
            e.Parameters("direccion_cliente").Value = venta.direccion
            e.Parameters("observaciones").Value = venta.concepto
            e.Parameters("descripcion_proyectos").Value = venta.descripcion_proyectos
            Dim FMoneda As String = Constantes.FMoneda
            Dim moneda As String = Sesion.MonedaPrimaria.singular.ToUpper
            Dim monedas As String = Sesion.MonedaPrimaria.plural.ToUpper
            e.Parameters("abreviatura_moneda").Value = Sesion.MonedaPrimaria.abreviatura
            e.Parameters("signo_moneda").Value = Sesion.MonedaPrimaria.signo

            ' Dollarized sales switch the amount format, currency words, abbreviation and sign. A
            ' total of 1250.5 then prints as "$1,250.50" and is spelled with DÓLAR/DÓLARES.
            If venta.es_dolarizada Then
                FMoneda = "$#,##0.00;($#,##0.00)"
                moneda = "DÓLAR"
                monedas = "DÓLARES"
                e.Parameters("abreviatura_moneda").Value = "USD"
                e.Parameters("signo_moneda").Value = "$"
            End If

            ' Subtotal, total and discount come from TotalVenta for this sale id and currency
            ' flag, not from the grid's monto column.
            Dim totales As New TotalVenta(venta.id, venta.es_dolarizada)
            e.Parameters("subtotal").Value = totales.detalle_subtotal.ToString(FMoneda)
            e.Parameters("total").Value = totales.detalle_total.ToString(FMoneda)
            e.Parameters("total_descuento").Value = totales.detalle_descuento.ToString(FMoneda)
            e.Parameters("total_letras").Value = Utilidades.spell_numero(totales.detalle_total, moneda, monedas)
            e.Parameters("cajero").Value = venta.usuario
            e.Parameters("fecha_impresion").Value = Date.Now.ToString("dd/MM/yyyy HH:mm:ss")

            Dim forma_pago As String = "Contado"
            ' A positive vence, such as 30, gives "Crédito 30 días"; zero or less stays "Contado".
            If venta.vence > 0 Then
                forma_pago = String.Format("Crédito {0} días", venta.vence)
            End If

            e.Parameters("forma_pago").Value = forma_pago

            ' Change amounts use fixed formats regardless of es_dolarizada: the primary currency
            ' for vuelto_efectivo and dollars for vuelto_dolares.
            e.Parameters("vuelto_efectivo").Value = venta.vuelto_efectivo.ToString(Constantes.FMoneda)
            e.Parameters("vuelto_dolares").Value = venta.vuelto_dolares.ToString("$#,##0.00;($#,##0.00)")
            e.Parameters("observaciones_en_detalle").Value = (New ParametroGeneral).mostrar_observaciones_en_lugar_de_detalles_en_ventas

            e.Parameters("anulado").Value = venta.anulado

            e.Parameters("es_exenta").Value = (venta.libro_iva = 8)
            e.Parameters("es_exportacion").Value = venta.es_exportacion

        Catch ex As NullReferenceException
            MessageBox.Show("Falta un parámetro en el formato del reporte.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the voucher print table from the selected rows, passing the id column's index so the
    ''' ids can be read. It binds the table as "Datos" and prepares ImpresionPolizas; the preview
    ''' itself opens in the RenderCompleted handler.
    ''' </summary>
    Private Sub imprimir_polizas()
        Dim dt As DataTable = ReportesContables.impresion_polizas(dgvLista.SelectedRows, dgvLista.Columns("id").Index)
        If dt.Rows.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK)
            Exit Sub
        End If

        'Set the report data Source...
        ReportManager1.DataSources.Item("Datos") = dt

        Cursor = Cursors.WaitCursor
        Try
            ' Errors while preparing the "polizas_diario" format are shown as warnings instead of
            ' propagating to the menu handler.
            Formato.preparar(ReportManager1, ImpresionPolizas, dt, "polizas_diario")
            ImpresionPolizas.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The permission is checked before the selection, and either failing ends the click silently.
    ''' </summary>
    Private Sub ImprimirPolizasToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ImprimirSeleccionToolStripMenuItem.Click
        If Sesion.permitidos.tareaPermitida(Tarea.Tareas.PartidasContables) Then
            If dgvLista.SelectedRows.Count = 0 Then Exit Sub
            imprimir_polizas()
        End If
    End Sub

    ''' <summary>
    ''' Once rendering completes, opens a non-modal preview owned by this form and routes its Export
    ''' action to exportar_excel. An InvalidOperationException raised here is swallowed.
    ''' </summary>
    Private Sub ImprimirPolizasRenderCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles ImpresionPolizas.RenderCompleted
        Try
            Dim form As New PerpetuumSoft.Reporting.View.PreviewForm(ImpresionPolizas)
            AddHandler form.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
            form.Show(Me)
        Catch ex As System.InvalidOperationException
        End Try
    End Sub

    ''' <summary>
    ''' Voucher headers use the company's legal name as empresa, unlike sale reports, which put it
    ''' in razon.
    ''' </summary>
    Private Sub ImprimirPolizas_GetReportParameter(ByVal sender As Object, ByVal e As GetReportParameterEventArgs) Handles ImpresionPolizas.GetReportParameter
        e.Parameters("empresa").Value = Sesion.empresa.razon
        e.Parameters("nit").Value = Sesion.empresa.nit
    End Sub


End Class

End Namespace
