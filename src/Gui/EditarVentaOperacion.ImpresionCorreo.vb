' Prints and emails a sale's invoice from the sale editing form. The print routine checks the
' sale, saves it with the establishment and fiscal address taken from the series or the company,
' and certifies it electronically first when the series requires that and the sale is neither
' certified nor voided. It then prepares the report; the engine raises GetReportParameter to fill
' header, client and total values and RenderCompleted to show, print and optionally save the PDF.
' The email handler records the chosen address on the client and sends the sale, reporting
' missing-PDF and SMTP failures separately.
Imports System.IO
Imports System.Net.Mail

Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Export.Pdf
Imports PerpetuumSoft.Reporting.View

Namespace Gui
Partial Public Class EditarVentaOperacion
    Inherits FormEdicion

#Region "Detalle factura"

    ''' <summary>
    ''' Runs when an address is picked in the email dialog; an empty or null address does nothing at
    ''' all.
    ''' </summary>
    Private Sub CorreoSeleccionado(correo As String) Handles f_correo.Seleccion
        If Not String.IsNullOrEmpty(correo) Then

            Cursor = Cursors.WaitCursor

            ' The address is kept as the client's collections email so later sends reuse it; a
            ' sale without a client skips this and still sends.
            Dim c As Contacto = m_venta.ref_cliente
            If Not IsNothing(c) Then

                c.email_contacto_cobros = correo
                c.update()

            End If

            EnviarPorCorreoToolStripMenuItem.Text = "Enviando, espere..."
            EnviarPorCorreoToolStripMenuItem.Enabled = False

            Try
                m_venta.enviarCorreo(correo)
                MessageBox.Show("PDF enviado a " & correo & ".", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Catch ex As FileNotFoundException
                MessageBox.Show("No se encontró el PDF, presione Imprimir para generarlo y luego vuelva a intentar enviar por correo.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Catch ex As SmtpException
                MessageBox.Show("Dirección de correo inválida.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Finally
                EnviarPorCorreoToolStripMenuItem.Enabled = True
                ' MinValue means the sale has never been emailed; otherwise the label shows the
                ' last send date and user.
                If m_venta.enviada_por_correo = System.DateTime.MinValue Then
                    EnviarPorCorreoToolStripMenuItem.Text = "Enviar por correo"
                Else: EnviarPorCorreoToolStripMenuItem.Text = String.Format("Reenviar por correo (enviada el {0} por {1})", m_venta.enviada_por_correo.ToString("dd/MM/yyyy"), m_venta.enviada_por_correo_usuario)
                End If

                Cursor = Cursors.Default
            End Try

        End If
    End Sub

#End Region

#Region "Impresión"

    ''' <summary>
    ''' Checks the sale, saves it, optionally certifies it, then prepares the report; the preview
    ''' and printing follow from the RenderCompleted handler.
    ''' </summary>
    Private Sub imprimir()
        If totales.detalle_lineas = 0 Then
            MessageBox.Show("No puede imprimir una venta sin detalle.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If

        ' The payment and project checks apply only to the first print; a sale already marked
        ' printed skips both.
        If m_venta.impresa = False Then
            ' Only cash sales (zero credit days) are checked against the payment total, and the
            ' user may print anyway.
            If m_venta.vence = 0 And m_venta.diferencia_pago Then
                If Windows.Forms.DialogResult.No = MessageBox.Show("El total de pagos no es igual al total de la venta, ¿desea continuar?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                    Exit Sub
                End If
            End If
        End If

        If m_venta.impresa = False Then
            ' Opens the project lines so the user can add the missing project, and aborts this
            ' print.
            If Sesion.parametros.requerir_proyecto_en_ventas And m_venta.cantidad_lineas_proyectos = 0 Then
                MessageBox.Show("No ha asociado proyectos a la venta. Antes de imprimir debe asociar al menos uno.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ver_lineas_proyecto()
                Exit Sub
            End If
        End If

        If modificado Then
            ' Saving is implied by the update calls further down; cancelling here leaves the sale
            ' untouched.
            If Windows.Forms.DialogResult.Cancel = MessageBox.Show("Antes de imprimir se guardarán los cambios, ¿desea continuar?", Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) Then
                Exit Sub
            End If
        End If

        ' A failed certification puts the printed mark back as it was.
        Dim impresa As Boolean = m_venta.impresa
        ' Marked printed before certification so the saved sale carries the mark; the Catch below
        ' restores the earlier value.
        chkImpreso.Checked = True

        Dim serie As SerieVenta = m_venta.ref_serie

        ' Certification happens once: a certified or voided sale falls to the plain save branch.
        If serie.es_electronica And m_venta.certificada(serie.es_electronica) = False And m_venta.anulado = False Then
            ' A series-level establishment above zero wins; zero or less falls back to the
            ' company's establishment.
            If serie.establecimiento > 0 Then
                m_venta.establecimiento = serie.establecimiento
            Else
                m_venta.establecimiento = Sesion.empresa.establecimiento
            End If

            ' Same precedence for the fiscal address: the series value if non-empty, otherwise the
            ' company's.
            If Not String.IsNullOrEmpty(serie.direccion_fiscal) Then
                m_venta.direccion_fiscal = serie.direccion_fiscal
            Else
                m_venta.direccion_fiscal = Sesion.empresa.direccion_fiscal
            End If

            Try
                Cursor = Cursors.WaitCursor
                btnImprimir.Enabled = False

                ' Selects the currency mode matching the sale before it is certified.
                If m_venta.es_dolarizada Then
                    Moneda.Dolares()
                Else
                    Moneda.Quetzales()
                End If

                ' The client tax ID is validated only when not yet resolved or its type is still
                ' undefined, so an earlier result is reused.
                If IsNothing(nit) OrElse nit.tipo = DORSANIA.Nit.tipoIdFel.SinDefinir Then
                    nit = Venta.validarNit(m_venta.nit, m_venta.es_exportacion)
                End If

                ' The sale is saved only after certification succeeds; a VentaFelException skips
                ' the update.
                m_venta.certificarFEL(nit.tipo)
                m_venta.update(True)

                mostrar_datos_fel()
            Catch ex As VentaFelException
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
                chkImpreso.Checked = impresa
                Exit Sub
            Finally
                If Utilidades.se_puede_abrir(f_lineas) Then f_lineas.permitidoEditar(False)
                If Utilidades.se_puede_abrir(f_devoluciones) Then f_devoluciones.permitidoEditar(False)
                If Utilidades.se_puede_abrir(f_impresion) Then f_impresion.permitidoEditar(False)

                btnImprimir.Enabled = True
                Cursor = Cursors.Default
            End Try
        Else
            ' Non-electronic, already certified or voided sales get the same establishment and
            ' address rules and are saved without certification.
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

            m_venta.update(True)
        End If

        ' After printing, lines, returns and print subforms become read-only if open.
        If Utilidades.se_puede_abrir(f_lineas) Then f_lineas.permitidoEditar(False)
        If Utilidades.se_puede_abrir(f_devoluciones) Then f_devoluciones.permitidoEditar(False)
        If Utilidades.se_puede_abrir(f_impresion) Then f_impresion.permitidoEditar(False)

        PDFVentaToolStripMenuItem.Enabled = True

        reset(btnCerrar)

        ' The series decides between the ticket layout and the full format; both end in Prepare,
        ' which leads to RenderCompleted.
        If serie.imprimir_ticket Then
            imprimir_ticket()
        Else
            imprimir_formato(serie.es_electronica)
        End If

        OnActualizado(m_venta.id)
    End Sub

    ''' <summary>
    ''' Ticket printing always uses the electronic invoice template, whatever the series type.
    ''' </summary>
    Private Sub imprimir_ticket()
        Try
            m_venta.template_fel(ReportManager1, ImpresionFactura)
            ImpresionFactura.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub imprimir_formato(es_electronica As Boolean)
        Try
            ' Electronic series use the electronic template; others use the format template, which
            ' also receives the detail data source.
            If es_electronica Then
                m_venta.template_fel(ReportManager1, ImpresionFactura)
            Else
                m_venta.template_formato(ReportManager1, ImpresionFactura, DetalleFactura)
            End If

            ImpresionFactura.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Fires once the report is prepared: opens a preview owned by this form, sends it to the
    ''' printer, then exports the PDF.
    ''' </summary>
    Private Sub ImpresionFacturaRenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImpresionFactura.RenderCompleted
        Try
            frmPreview = New PreviewForm(ImpresionFactura)
            frmPreview.ReportViewer.PrintReport()
            frmPreview.Show(Me)
        Catch ex As System.InvalidOperationException
            Exit Sub
        End Try

        ' Guardar PDF
        If Not String.IsNullOrEmpty(Sesion.parametros.pdf_fel_carpeta) Then
            Try
                Dim exportFilter As New PdfExportFilter
                exportFilter.Export(ImpresionFactura.Document, Fel.ventaPDF(m_venta), False)
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Supplies values to the report by parameter name; a report with no parameters is left alone.
    ''' </summary>
    Private Sub ImpresionFacturaGetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionFactura.GetReportParameter
        If e.Parameters.Count = 0 Then
            Exit Sub
        End If

        Try
            ' Company name and tax ID come from the session; the trade name comes from the sale.
            e.Parameters("empresa").Value = Sesion.empresa.nombre             ' Empresa
            e.Parameters("razon").Value = m_venta.nombre_comercial            ' Razón social de la empresa
            e.Parameters("nit").Value = Sesion.empresa.nit                    ' NIT de la empresa

            Dim direccion As String = m_venta.direccion_fiscal
            ' An empty fiscal address on the sale falls back to the company's.
            If String.IsNullOrEmpty(direccion) Then direccion = Sesion.empresa.direccion_fiscal
            e.Parameters("direccion").Value = direccion                       ' Dirección de la empresa

            Dim establecimiento As String = m_venta.establecimiento.ToString()
            If String.IsNullOrEmpty(establecimiento) Then establecimiento = Sesion.empresa.establecimiento.ToString()
            e.Parameters("establecimiento").Value = establecimiento

            ' Certification data is filled even when uncertified; the certification timestamp is
            ' formatted as year-month-day with 24-hour time.
            e.Parameters("uuid").Value = m_venta.fel_uuid
            e.Parameters("serie_sat").Value = m_venta.fel_serie
            e.Parameters("numero_sat").Value = m_venta.fel_numero
            e.Parameters("nit_certificador").Value = m_venta.fel_nit_certificador
            e.Parameters("nombre_certificador").Value = m_venta.fel_nombre_certificador
            e.Parameters("timestamp_certificador").Value = m_venta.fel_timestamp_certificador.ToString("yyyy-MM-dd HH:mm:ss")

            e.Parameters("serie").Value = m_venta.serie                       ' Serie de la factura
            e.Parameters("numero").Value = m_venta.numero                     ' Número de la factura
            e.Parameters("emision").Value = m_venta.fecha_emision.ToString("dd/MM/yyyy")        ' Fecha de emisión de la factura

            ' Due date is the emission date plus the credit days; with 0 days it equals the
            ' emission date.
            Dim fecha_vence As Date = m_venta.fecha_emision.AddDays(m_venta.vence)
            e.Parameters("fecha_vence").Value = fecha_vence.ToString("dd/MM/yyyy")              ' Fecha de vencimiento

            e.Parameters("nit_cliente").Value = m_venta.nit           ' NIT del cliente
            e.Parameters("telefono_cliente").Value = m_venta.telefono           ' Teléfono del cliente
            e.Parameters("nombre_cliente").Value = m_venta.nombre    ' Nombre del cliente
            e.Parameters("direccion_cliente").Value = m_venta.direccion ' Dirección de la factura

            e.Parameters("observaciones").Value = m_venta.concepto            ' Concepto de la venta
            e.Parameters("descripcion_proyectos").Value = m_venta.descripcion_proyectos
            e.Parameters("codigo_proyecto").Value = m_venta.codigo_proyecto
            e.Parameters("tasa_dolares").Value = m_venta.tasa_dolares

            ' Starts from the session's primary currency; a dollarized sale overrides format,
            ' names and symbols, e.g. 1234.5 prints "$1,234.50" and -1234.5 prints "($1,234.50)".
            Dim formato_moneda As String = Constantes.FMoneda
            Dim moneda_singular As String = Sesion.MonedaPrimaria.singular.ToUpper()
            Dim moneda_plural As String = Sesion.MonedaPrimaria.plural.ToUpper()

            e.Parameters("abreviatura_moneda").Value = Sesion.MonedaPrimaria.abreviatura
            e.Parameters("signo_moneda").Value = Sesion.MonedaPrimaria.signo

            If (m_venta.es_dolarizada) Then
                formato_moneda = "$#,##0.00;($#,##0.00)"
                moneda_singular = "DÓLAR"
                moneda_plural = "DÓLARES"

                e.Parameters("abreviatura_moneda").Value = "USD"
                e.Parameters("signo_moneda").Value = "$"
            End If

            ' A local TotalVenta is built fresh for this sale, hiding the form's own totales field
            ' used by the detail check in imprimir.
            Dim totales As New TotalVenta(m_venta.id, m_venta.es_dolarizada)

            ' A print total of zero means the detail totals are printed; any other value switches
            ' to the print-specific subtotal, total, discount and amount in words.
            If m_venta.total_impresion = 0 Then
                e.Parameters("subtotal").Value = totales.detalle_subtotal.ToString(formato_moneda)        ' Subtotal de la factura
                e.Parameters("total").Value = totales.detalle_total.ToString(formato_moneda)        ' Total de la factura
                e.Parameters("total_descuento").Value = totales.detalle_descuento.ToString(formato_moneda)        ' Descuento de la factura
                e.Parameters("total_letras").Value = Utilidades.spell_numero(totales.detalle_total, moneda_singular, moneda_plural)
            Else
                e.Parameters("subtotal").Value = totales.impresion_subtotal.ToString(formato_moneda)        ' Subtotal de la factura
                e.Parameters("total").Value = totales.impresion_total.ToString(formato_moneda)        ' Total de la factura
                e.Parameters("total_descuento").Value = totales.impresion_descuento.ToString(formato_moneda)        ' Descuento de la factura
                e.Parameters("total_letras").Value = Utilidades.spell_numero(totales.impresion_total, moneda_singular, moneda_plural)
            End If

            e.Parameters("cajero").Value = m_venta.usuario                          ' Usuario que realizó la venta
            e.Parameters("fecha_impresion").Value = Date.Now.ToString("dd/MM/yyyy HH:mm:ss")    ' Fecha de la impresión del documento

            ' Zero or negative credit days print "Contado"; 30 days prints "Crédito 30 días".
            Dim forma_pago As String = "Contado"
            If m_venta.vence > 0 Then
                forma_pago = String.Format("Crédito {0} días", m_venta.vence)
            End If

            e.Parameters("forma_pago").Value = forma_pago                           ' Forma de pago
            ' Cash change always uses the standard currency format and dollar change a fixed
            ' dollar format, regardless of the sale's currency.
            e.Parameters("vuelto_efectivo").Value = m_venta.vuelto_efectivo.ToString(Constantes.FMoneda)          ' Vuelto en quetzales
            e.Parameters("vuelto_dolares").Value = m_venta.vuelto_dolares.ToString("$#,##0.00;($#,##0.00)")        ' Vuelto en dolares

            e.Parameters("observaciones_en_detalle").Value = Sesion.parametros.mostrar_observaciones_en_lugar_de_detalles_en_ventas
            e.Parameters("anulado").Value = m_venta.anulado
            ' True only when the sale's VAT book type is the exempt sales type.
            e.Parameters("es_exenta").Value = m_venta.libro_iva = LibroIva.Tipos.VentasExento
            e.Parameters("es_exportacion").Value = m_venta.es_exportacion
        Catch hell As NullReferenceException
            MessageBox.Show("Falta un parámetro en el formato del reporte.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

#End Region

End Class
End Namespace
