' Copies edits from the general-parameters form's controls into the objects m and p, with one
' event handler per control. Every handler that copies a value first checks inicializado, so
' events raised while the form is being filled are ignored. It then sets modificado, which records
' that there are unsaved changes. Text boxes copy on TextChanged, numeric boxes on Validated and
' combo boxes on SelectedIndexChanged, so a numeric value reaches m only after focus leaves its
' box. The other handlers open a folder dialog or another form, send a test e-mail from the SMTP
' fields shown on screen, and close this form when papa closes.
Namespace Gui
Partial Public Class ParametrosGenerales
    Inherits DORSANIA.Gui.FormEdicion
    Implements DORSANIA.Gui.IFormPadre

    ''' <summary>
    ''' The four rubro combos share one pattern: the bound SelectedValue is converted with CInt and
    ''' stored in its own field of m. If SelectedValue is Nothing, CInt returns 0, so a combo with
    ''' no selection stores 0.
    ''' </summary>
    Private Sub cbbRubroSalida_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbRubroSalida.SelectedIndexChanged
        If inicializado Then
            m.rubro_salidas = CInt(cbbRubroSalida.SelectedValue)
            modificado = True
        End If
    End Sub

    Private Sub cbbRubroHoja_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbRubroHoja.SelectedIndexChanged
        If inicializado Then
            m.rubro_hojas = CInt(cbbRubroHoja.SelectedValue)
            modificado = True
        End If
    End Sub

    Private Sub cbbRubroFactura_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbRubroFactura.SelectedIndexChanged
        If inicializado Then
            m.rubro_facturas_especiales = CInt(cbbRubroFactura.SelectedValue)
            modificado = True
        End If
    End Sub

    Private Sub cbbRubroRetencion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbRubroRetencion.SelectedIndexChanged
        If inicializado Then
            m.rubro_retenciones = CInt(cbbRubroRetencion.SelectedValue)
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' The cotización boxes copy their Valor only on Validated, not on every keystroke. A value
    ''' typed but never left, for example when the window is closed while that box still has focus,
    ''' may never reach m.
    ''' </summary>
    Private Sub txtEnvio_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnvio.Validated
        If inicializado Then
            m.presupuesto_cotizacion_envio = txtEnvio.Valor
            modificado = True
        End If
    End Sub

    Private Sub txtarancel_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtArancel.Validated
        If inicializado Then
            m.presupuesto_cotizacion_arancel = txtArancel.Valor
            modificado = True
        End If
    End Sub

    Private Sub txtiva_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIva.Validated
        If inicializado Then
            m.presupuesto_cotizacion_iva = txtIva.Valor
            modificado = True
        End If
    End Sub

    Private Sub txtaduanales_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAduanales.Validated
        If inicializado Then
            m.presupuesto_cotizacion_aduanales = txtAduanales.Valor
            modificado = True
        End If
    End Sub

    Private Sub txtcop_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCop.Validated
        If inicializado Then
            m.presupuesto_cotizacion_cop = txtCop.Valor
            modificado = True
        End If
    End Sub

    Private Sub txtmargen_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMargen.Validated
        If inicializado Then
            m.presupuesto_cotizacion_margen = txtMargen.Valor
            modificado = True
        End If
    End Sub

    Private Sub txtdescuento_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescuento.Validated
        If inicializado Then
            m.presupuesto_cotizacion_descuento = txtDescuento.Valor
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same Validated pattern as the cotización boxes, but writes tasa_iva in m instead of
    ''' a presupuesto field.
    ''' </summary>
    Private Sub txtTasaIva_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTasaIva.Validated
        If inicializado Then
            m.tasa_iva = txtTasaIva.Valor
            modificado = True
        End If
    End Sub

    Private Sub chkAgenteRetenedor_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAgenteRetenedor.CheckedChanged
        If inicializado Then
            m.agente_retenedor_iva = chkAgenteRetenedor.Checked
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps limite_descuento_porcentaje_catalogo in step with the check box. Checking it starts
    ''' the limit at 0 and moves focus to the box, so the user's figure arrives later through
    ''' txtLimiteDescuento_Validated. Unchecking it stores LimitesDescuentoProductos.DESACTIVADO in
    ''' place of a percentage.
    ''' </summary>
    Private Sub chkLimiteDescuento_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLimiteDescuento.CheckedChanged
        If inicializado Then
            If chkLimiteDescuento.Checked Then
                txtLimiteDescuento.Enabled = True
                ' Both the box and the field are reset to 0 together, so the stored limit is 0
                ' until the user types a value and leaves the box.
                txtLimiteDescuento.Valor = 0
                m.limite_descuento_porcentaje_catalogo = 0
                txtLimiteDescuento.Focus()
            Else
                'cuando se desactiva el limite se setea el valor en negativo
                txtLimiteDescuento.Valor = 0
                ' While disabled, the box cannot take focus, so its Validated handler does not run
                ' and cannot overwrite the DESACTIVADO value with the 0 shown in the box.
                txtLimiteDescuento.Enabled = False
                m.limite_descuento_porcentaje_catalogo = LimitesDescuentoProductos.DESACTIVADO
            End If
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Replaces whatever chkLimiteDescuento_CheckedChanged stored with the typed value each time
    ''' the box is validated.
    ''' </summary>
    Private Sub txtLimiteDescuento_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtLimiteDescuento.Validated
        If inicializado Then
            m.limite_descuento_porcentaje_catalogo = txtLimiteDescuento.Valor
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Like the rubro combos, CInt on a Nothing SelectedValue stores 0 for the day limit and for
    ''' the project series.
    ''' </summary>
    Private Sub cbbDiaLimite_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbDiaLimite.SelectedIndexChanged
        If inicializado Then
            m.dia_limite_descuentos_proyectos = CInt(cbbDiaLimite.SelectedValue)
            modificado = True
        End If
    End Sub

    Private Sub cbbSerie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbSerie.SelectedIndexChanged
        If inicializado Then
            m.serie_proyectos = CInt(cbbSerie.SelectedValue)
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' This is the first handler that writes to p rather than m; personeria_rdon gets the bound
    ''' value as a string.
    ''' </summary>
    Private Sub cbbPersoneria_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbbPersoneria.SelectedIndexChanged
        If inicializado Then
            p.personeria_rdon = CStr(cbbPersoneria.SelectedValue)
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Company and accountant text boxes store trimmed text on every keystroke. A field that holds
    ''' only spaces therefore stays empty in p even though the box shows the spaces.
    ''' </summary>
    Private Sub txtNombreEmpresa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombreEmpresa.TextChanged
        If inicializado Then
            p.nombre = txtNombreEmpresa.Text.Trim()
            modificado = True
        End If
    End Sub

    Private Sub txtRazonEmpresa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRazonEmpresa.TextChanged
        If inicializado Then
            p.razon = txtRazonEmpresa.Text.Trim()
            modificado = True
        End If
    End Sub

    Private Sub txtNitEmpresa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNitEmpresa.TextChanged
        If inicializado Then
            p.nit = txtNitEmpresa.Text.Trim()
            modificado = True
        End If
    End Sub

    Private Sub txtDireccionEmpresa_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDireccionEmpresa.TextChanged
        If inicializado Then
            p.direccion_fiscal = txtDireccionEmpresa.Text.Trim()
            modificado = True
        End If
    End Sub

    Private Sub txtUbicacion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUbicacion.TextChanged
        If inicializado Then
            p.ubicacion = txtUbicacion.Text.Trim()
            modificado = True
        End If
    End Sub

    Private Sub btnEmpresa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEmpresa.Click
        ' Hands company editing to editar_empresa; nothing here checks inicializado or sets
        ' modificado.
        editar_empresa()
    End Sub

    Private Sub chkNoFacturarCobrosParciales_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoFacturarCobrosParciales.CheckedChanged
        If inicializado Then
            m.no_facturar_cobro_parcial_proyectos = chkNoFacturarCobrosParciales.Checked
            modificado = True
        End If
    End Sub

    Private Sub PerfilesDeImportaciónToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PerfilesDeImportaciónToolStripMenuItem.Click
        ' When se_puede_abrir returns False for the stored f_perfiles, a new PerfilesImportacion
        ' replaces it. Otherwise the existing window is reused, so repeated clicks do not open
        ' more copies.
        If Not Utilidades.se_puede_abrir(f_perfiles) Then f_perfiles = New PerfilesImportacion()
        ' Show is modeless, so this form stays usable. Focus brings a reused window to the front.
        f_perfiles.Show()
        f_perfiles.Focus()
    End Sub

    Private Sub txtNITContador_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNITContador.TextChanged
        If inicializado Then
            p.contador_nit = txtNITContador.Text.Trim()
            modificado = True
        End If
    End Sub

    Private Sub txtNombreContador_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNombreContador.TextChanged
        If inicializado Then
            p.contador_nombre = txtNombreContador.Text.Trim()
            modificado = True
        End If
    End Sub

    Private Sub txtNIC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNIC.TextChanged
        If inicializado Then
            ' Unlike the other text fields, the NIC and NIIF texts are stored without Trim, so
            ' leading and trailing spaces and line breaks are kept.
            m.texto_nic = txtNIC.Text
            modificado = True
        End If
    End Sub

    Private Sub txtNIIF_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNIIF.TextChanged
        If inicializado Then
            m.texto_niif = txtNIIF.Text
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Only fills txtPdfFelCarpeta. Setting its Text raises txtPdfFelCarpeta_TextChanged, which is
    ''' what stores the trimmed path in m and sets modificado.
    ''' </summary>
    Private Sub btnPdfFelCarpeta_Click(sender As System.Object, e As System.EventArgs) Handles btnPdfFelCarpeta.Click
        Dim dialogo As New FolderBrowserDialog()
        dialogo.Description = "Seleccione la carpeta para guardar los PDF de FEL emitidas"
        Dim decision As DialogResult = dialogo.ShowDialog()
        ' If the dialog is cancelled, the text box and m keep their previous folder.
        If decision = DialogResult.OK Then
            txtPdfFelCarpeta.Text = dialogo.SelectedPath
        End If
        dialogo.Dispose()
    End Sub

    Private Sub cbbPdfFelAgrupar_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbPdfFelAgrupar.SelectedIndexChanged
        If inicializado Then
            ' Stores the text of the selected item, not a bound value, so pdf_fel_agrupar holds
            ' exactly what the combo displays.
            Me.m.pdf_fel_agrupar = cbbPdfFelAgrupar.SelectedItem.ToString()
            modificado = True
        End If
    End Sub

    Private Sub txtPdfFelCarpeta_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPdfFelCarpeta.TextChanged
        If inicializado Then
            Me.m.pdf_fel_carpeta = txtPdfFelCarpeta.Text.Trim()
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Each SMTP field stores trimmed text on every keystroke. The test-send button below reads
    ''' these boxes directly, not m.
    ''' </summary>
    Private Sub txtServidorSmtp_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtServidorSmtp.TextChanged
        If inicializado Then
            Me.m.smtp_servidor = txtServidorSmtp.Text.Trim()
            modificado = True
        End If
    End Sub

    Private Sub txtUsuarioSmtp_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtUsuarioSmtp.TextChanged
        If inicializado Then
            Me.m.smtp_usuario = txtUsuarioSmtp.Text.Trim()
            modificado = True
        End If
    End Sub

    Private Sub txtPasswordSmtp_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtPasswordSmtp.TextChanged
        If inicializado Then
            Me.m.smtp_password = txtPasswordSmtp.Text.Trim()
            modificado = True
        End If
    End Sub


    Private Sub txtCCSmtp_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtCCSmtp.TextChanged
        If inicializado Then
            Me.m.smtp_cc = txtCCSmtp.Text.Trim()
            modificado = True
        End If
    End Sub

    Private Sub txtAsuntoSmtp_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtAsuntoSmtp.TextChanged
        If inicializado Then
            Me.m.smtp_asunto = txtAsuntoSmtp.Text.Trim()
            modificado = True
        End If
    End Sub

    Private Sub txtMensajeSmtp_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtMensajeSmtp.TextChanged
        If inicializado Then
            Me.m.smtp_mensaje = txtMensajeSmtp.Text.Trim()
            modificado = True
        End If
    End Sub

    Private Sub txtPuertoSmtp_Validated(sender As System.Object, e As System.EventArgs) Handles txtPuertoSmtp.Validated
        If inicializado Then
            ' The port comes from Numero, unlike the other numeric boxes, which use Valor. It is
            ' copied only when the box is validated.
            Me.m.smtp_puerto = txtPuertoSmtp.Numero
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Sends one message using the values currently on screen, so the settings can be tried before
    ''' they are saved. The addresses in the CC box serve as the recipients.
    ''' </summary>
    Private Sub btnEnviarCorreoPrueba_Click(sender As System.Object, e As System.EventArgs) Handles btnEnviarCorreoPrueba.Click
        Dim mail_to As String = txtCCSmtp.Text
        ' Only a null or empty string is stopped here. A box holding just spaces passes this
        ' check, and MailAddress then throws, which the Catch below reports.
        If String.IsNullOrEmpty(mail_to) Then
            MessageBox.Show("Ingrese un correo en para enviar la prueba.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtCCSmtp.Focus()
            Return
        End If
        ' The button's caption is saved so the Finally block can restore it whether the send
        ' succeeds or fails.
        Dim text As String = btnEnviarCorreoPrueba.Text
        btnEnviarCorreoPrueba.Text = "Enviando..."
        ' Disabling the button and showing the wait cursor cover the synchronous Send call, which
        ' blocks the UI thread until the server answers or fails. This also stops a second click
        ' from starting another send.
        btnEnviarCorreoPrueba.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Try
            Using msj As New System.Net.Mail.MailMessage()
                If mail_to.Contains(";") Then
                    Dim correos As String() = mail_to.Split(";"c)
                    For Each correo As String In correos
                        msj.To.Add(New System.Net.Mail.MailAddress(correo.Trim()))
                    Next
                Else
                    ' A single address is passed without Trim, so surrounding spaces go straight
                    ' to MailAddress.
                    msj.To.Add(New System.Net.Mail.MailAddress(mail_to))
                End If
                ' The SMTP user name is also used as the sender, so it has to be a valid e-mail
                ' address or MailAddress throws before any connection is made.
                msj.From = New System.Net.Mail.MailAddress(txtUsuarioSmtp.Text) 'Mail de la Interfaz
                msj.Subject = txtAsuntoSmtp.Text
                msj.Body = txtMensajeSmtp.Text
                ' Both Using blocks dispose the client and the message even when Send throws,
                ' before Catch and Finally run.
                Using smtp As New System.Net.Mail.SmtpClient()
                    smtp.Host = txtServidorSmtp.Text
                    smtp.Port = txtPuertoSmtp.Numero
                    smtp.DeliveryMethod = Net.Mail.SmtpDeliveryMethod.Network ' metodo de envio del mensaje
                    smtp.UseDefaultCredentials = False
                    smtp.Credentials = New Net.NetworkCredential(txtUsuarioSmtp.Text, txtPasswordSmtp.Text) ' Credenciales de la interfaz
                    ' With EnableSsl, the connection to the server on the chosen port must support
                    ' TLS, or Send fails and the error is shown.
                    smtp.EnableSsl = True 'Encriptar datos
                    smtp.Send(msj) ' envio de datos
                End Using
            End Using
        Catch ex As System.Exception
            ' Any failure, whether a bad address, an unreachable host or rejected credentials, is
            ' shown as the exception's message. Focus then moves to the server box so the settings
            ' can be corrected.
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtServidorSmtp.Focus()
        Finally
            ' Runs on success, failure and validation errors alike, so the button and cursor never
            ' stay in their sending state.
            btnEnviarCorreoPrueba.Enabled = True
            btnEnviarCorreoPrueba.Text = text
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Ties this form's lifetime to papa: when papa's FormClosed event fires, this form closes too.
    ''' </summary>
    Private Sub papa_cerrado(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles papa.FormClosed
        Me.Close()
    End Sub
End Class
End Namespace
