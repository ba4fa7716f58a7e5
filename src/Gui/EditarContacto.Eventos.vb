' Keeps the contact being edited in sync with the form and writes it to the database on save. Most
' edit handlers copy a control's trimmed value into m_contacto, but only once inicializado is set,
' so filling the controls does not write back. guardar checks the name fields, stamps the last
' update from the server date, then inserts or updates. NIT validation cleans the typed value and
' fills the billing name and address from the certifier or a local lookup. Benefit pre-settlement
' printing runs from the date picker's Seleccion event through imprimirLiquidacion to the report's
' RenderCompleted preview; fechaSeleccionada carries the date between those steps.
Imports System.ComponentModel
Imports DORSANIA.Gui.Contactos
Imports DORSANIA.Interfaces
Imports DORSANIA.Interfaces.Contabilidad
Imports DORSANIA.Interfaces.FEL
Imports DORSANIA.Interfaces.Impresion

Namespace Gui
Partial Public Class EditarContacto
    Inherits FormEdicion

#Region "Métodos"
    ''' <summary>
    ''' Shows seniority from the start of the working relationship to the server date, and "-" when
    ''' there is no current contract. Exactly 12 months reads "1 año" and 2 to 11 months read "n
    ''' meses". Beyond 12 it switches to whole years. A negative month count, with a start after the
    ''' server date, matches no branch and leaves the label's old text unchanged.
    ''' </summary>
    Private Sub cargarDatosTrabajo()
        If IsNothing(ContratoTrabajo.actual(m_contacto.id)) Then
            labelAntiguedad.Text = "-"
        Else
            ' DateDiff by month counts calendar month boundaries crossed, not full months elapsed:
            ' a start on the last day of one month and a server date on the first of the next
            ' gives 1.
            Dim meses = DateDiff(DateInterval.Month, ContratoTrabajo.inicioRelacion(m_contacto.id), Dal.Pg.Servidor.fecha)
            If meses = 12 Then
                labelAntiguedad.Text = "1 año"
            ElseIf meses = 1 Then
                labelAntiguedad.Text = "1 mes"
            ElseIf meses = 0 Then
                labelAntiguedad.Text = "-"
            ElseIf meses > 12 Then
                ' Years are also counted as boundaries crossed. Thirteen months from December of
                ' one year to January two years later gives 2. Eighteen months within adjacent
                ' years gives 1, shown as "1 años".
                Dim años = DateDiff(DateInterval.Year, ContratoTrabajo.inicioRelacion(m_contacto.id), Dal.Pg.Servidor.fecha)
                labelAntiguedad.Text = $"{años} años"
            ElseIf meses > 1 Then
                labelAntiguedad.Text = $"{meses} meses"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the contact. A company name alone is enough, but a personal name also needs a surname.
    ''' If both names and company are empty, the message names only "Nombres". Saving stops at the
    ''' first failing rule, with focus on that field.
    ''' </summary>
    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(m_contacto.nombres) And String.IsNullOrEmpty(m_contacto.empresa) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombres"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombres.Focus()
            Exit Sub
        Else
            If Not String.IsNullOrEmpty(m_contacto.nombres) And String.IsNullOrEmpty(m_contacto.apellidos) Then
                MessageBox.Show(String.Format(My.Resources.CampoVacio, "Apellidos"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtApellidos.Focus()
                Exit Sub
            End If
        End If

        ' The timestamp goes to the control first and is then read back from it, so the stored
        ' value matches what the form shows.
        txtUltima.Fecha = Dal.Pg.Servidor.fecha
        m_contacto.ultima_actualizacion = txtUltima.Fecha

        ' After the insert the form's id is read from the entity and nuevo_registro is cleared, so
        ' the next save updates this same row instead of inserting again.
        If nuevo_registro Then
            m_contacto.insert()
            id = m_contacto.id
            nuevo_registro = False
        Else
            m_contacto.update()
        End If

        ' Photo and contract buttons become usable once the contact has been saved.
        btnAsignarFoto.Enabled = True
        btnContratos.Enabled = True

        ' The title is rebuilt after nuevo_registro is cleared, so it reflects the saved state.
        ' Listeners then get the saved id.
        Me.Text = m_contacto(nuevo_registro)
        Me.OnActualizado(m_contacto.id)

        reset(btnCerrar)
    End Sub

#Region "Preliquidación"
    ''' <summary>
    ''' Declared WithEvents so the GetReportParameter and RenderCompleted handlers below bind to
    ''' this slot.
    ''' </summary>
    Private WithEvents Impresion As New PerpetuumSoft.Reporting.Components.InlineReportSlot

    ''' <summary>
    ''' Prints the pre-settlement of benefits for this employee as of the given date. Preparation
    ''' only starts rendering; the preview opens from the RenderCompleted handler. Any failure,
    ''' including a missing format, is shown as a message and nothing is printed.
    ''' </summary>
    Private Sub imprimirLiquidacion(al As Date)
        Cursor = Cursors.WaitCursor

        Try
            ' COALESCE prefers a customised format over the original one. A NULL or empty result
            ' raises the exception below, which the Catch turns into a message.
            Dim formato As String = CStr(Dal.Pg.Query.scalar("SELECT COALESCE(formato, formato_original) FROM formatos WHERE tipodoc='liquidacion_empleado'"))
            If String.IsNullOrEmpty(formato) Then
                Throw New Exception("No se encontró formato de liquidacion_empleado")
            End If

            Impresion.DocumentStream = formato

            ' Kept in a field because the GetReportParameter handler reads it to fill the report's
            ' "al" parameter.
            fechaSeleccionada = al

            With ReportManager1
                .Reports.Clear()
                .Reports.Add(Impresion)
                ' The report data source "Datos" comes from calculo_prestaciones evaluated at the
                ' chosen date ({1}, formatted by Utilidades.fix), filtered to this contact's id
                ' ({0}). Clearing the report list first leaves only this report in the manager.
                .DataSources("Datos") = DORSANIA.Dal.Pg.Query.tabla(String.Format("SELECT * FROM calculo_prestaciones({1}) WHERE id_empleado={0}", m_contacto.id, Utilidades.fix(fechaSeleccionada, True, False)), "tabla")

                Impresion.Prepare()
            End With
        Catch ex As Exception
            ' The cursor is also restored after the Try block, so both paths end with the default
            ' cursor.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Cursor = Cursors.Default
        End Try

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The report receives the date as text in day/month/four-digit-year order, with zero-padded
    ''' day and month.
    ''' </summary>
    Private Sub Al_Contables_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Impresion.GetReportParameter
        e.Parameters("al").Value = fechaSeleccionada.ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Opens the preview as a window owned by this form once rendering finishes. An
    ''' InvalidOperationException while creating or showing it is swallowed, and no preview appears.
    ''' </summary>
    Private Sub ImpresionLiquidacionRenderCompleted(sender As Object, e As EventArgs) Handles Impresion.RenderCompleted
        Try
            Dim frm As New PreviewReport(Impresion)
            frm.Show(Me)
        Catch ex As InvalidOperationException
        End Try
    End Sub
#End Region

#End Region

#Region "Eventos"

    Private Sub BtnGuardarClick(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' The inicializado guard here and in the handlers below keeps the values loaded into the
    ''' controls from being written back into m_contacto.
    ''' </summary>
    Private Sub cbbTitulo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTitulo.SelectedIndexChanged
        If inicializado Then
            m_contacto.titulo = Convert.ToString(cbbTitulo.SelectedValue)
        End If
    End Sub

    Private Sub cbbVendedor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbVendedor.SelectedIndexChanged
        If inicializado Then
            m_contacto.vendedor = nz_integer(cbbVendedor.SelectedValue)
        End If
    End Sub

    ''' <summary>
    ''' Name, surname and company also call es_empresa and refresh the window title, so the title
    ''' follows what is typed.
    ''' </summary>
    Private Sub txtNombres_TextChanged(sender As Object, e As EventArgs) Handles txtNombres.TextChanged
        If inicializado Then
            m_contacto.nombres = Trim(txtNombres.Text)
            es_empresa()
            Me.Text = m_contacto(nuevo_registro)
        End If
    End Sub

    Private Sub txtApellidos_TextChanged(sender As Object, e As EventArgs) Handles txtApellidos.TextChanged
        If inicializado Then
            m_contacto.apellidos = Trim(txtApellidos.Text)
            es_empresa()
            Me.Text = m_contacto(nuevo_registro)
        End If
    End Sub

    Private Sub txtEmpresa_TextChanged(sender As Object, e As EventArgs) Handles txtEmpresa.TextChanged
        If inicializado Then
            m_contacto.empresa = Trim(txtEmpresa.Text)
            es_empresa()
            Me.Text = m_contacto(nuevo_registro)
        End If
    End Sub

    Private Sub txtDireccion_TextChanged(sender As Object, e As EventArgs) Handles txtDireccion.TextChanged
        If inicializado Then
            m_contacto.direccion = Trim(txtDireccion.Text)
        End If
    End Sub

    Private Sub txtZona_TextChanged(sender As Object, e As EventArgs) Handles txtZona.TextChanged
        If inicializado Then
            m_contacto.zona = Trim(txtZona.Text)
        End If
    End Sub

    Private Sub txtDireccion2_TextChanged(sender As Object, e As EventArgs) Handles txtDireccion2.TextChanged
        If inicializado Then
            m_contacto.direccion2 = Trim(txtDireccion2.Text)
        End If
    End Sub

    Private Sub txtTelefono_TextChanged(sender As Object, e As EventArgs) Handles txtTelefono.TextChanged
        If inicializado Then
            m_contacto.telefono = Trim(txtTelefono.Text)
        End If
    End Sub

    Private Sub txtCelular_TextChanged(sender As Object, e As EventArgs) Handles txtCelular.TextChanged
        If inicializado Then
            m_contacto.celular = Trim(txtCelular.Text)
        End If
    End Sub

    Private Sub txtFax_TextChanged(sender As Object, e As EventArgs) Handles txtFax.TextChanged
        If inicializado Then
            m_contacto.fax = Trim(txtFax.Text)
        End If
    End Sub

    Private Sub txtEmail_TextChanged(sender As Object, e As EventArgs) Handles txtEmail.TextChanged
        If inicializado Then
            m_contacto.email = Trim(txtEmail.Text)
        End If
    End Sub

    Private Sub txtEmailAlterno_TextChanged(sender As Object, e As EventArgs) Handles txtEmailAlterno.TextChanged
        If inicializado Then
            m_contacto.email_alterno = Trim(txtEmailAlterno.Text)
        End If
    End Sub

    Private Sub txtNit_TextChanged(sender As Object, e As EventArgs) Handles txtNit.TextChanged
        If inicializado Then
            m_contacto.nit = Trim(txtNit.Text)
        End If
    End Sub

    Private Sub txtNombreFac_TextChanged(sender As Object, e As EventArgs) Handles txtNombreFac.TextChanged
        If inicializado Then
            m_contacto.nombre_factura = Trim(txtNombreFac.Text)
        End If
    End Sub

    Private Sub txtDireccionFac_TextChanged(sender As Object, e As EventArgs) Handles txtDireccionFac.TextChanged
        If inicializado Then
            m_contacto.direccion_factura = Trim(txtDireccionFac.Text)
        End If
    End Sub

    ''' <summary>
    ''' Uses Validated rather than a change event, so the birth date is taken only when the control
    ''' is left with a valid entry.
    ''' </summary>
    Private Sub txtNacimiento_Validated(sender As Object, e As EventArgs) Handles txtNacimiento.Validated
        If inicializado Then
            m_contacto.nacimiento = txtNacimiento.Fecha
        End If
    End Sub

    Private Sub cbbSexo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSexo.SelectedIndexChanged
        If inicializado Then
            m_contacto.sexo = cbbSexo.SelectedItem.ToString
        End If
    End Sub

    ''' <summary>
    ''' Int32.MinValue marks "no municipality" when the selection is cleared. The other municipality
    ''' lists below use the same marker.
    ''' </summary>
    Private Sub cbbMunicipio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbMunicipio.SelectedIndexChanged
        If inicializado Then
            If cbbMunicipio.SelectedIndex = -1 Then
                m_contacto.municipio = Int32.MinValue
            Else
                m_contacto.municipio = cbbMunicipio.SelectedValue
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cleans and checks the NIT when the field is left. Characters outside digits, upper-case K,
    ''' C, F and the hyphen are dropped: " 1234567-k " trims to "1234567-k" and keeps "1234567-",
    ''' because the lower-case k is not in the list. This handler has no inicializado guard, but
    ''' writing Text back raises TextChanged, which copies the value into the entity once
    ''' initialised.
    ''' </summary>
    Private Sub txtNit_Validating(sender As Object, e As CancelEventArgs) Handles txtNit.Validating
        If Not String.IsNullOrEmpty(txtNit.Text.Trim()) Then
            Dim textoNit As String = txtNit.Text.Trim()
            Dim nuevoNit As String = ""
            Dim permitido As String = "01234567890KCF-"

            For Each caracter As Char In textoNit
                If permitido.Contains(caracter) Then
                    nuevoNit &= caracter
                End If
            Next

            txtNit.Text = nuevoNit

            ' Any value starting with C, such as "C/F", which filters to "CF", becomes "CF". Empty
            ' billing name and address get the final-consumer defaults, and focus skips to the
            ' collections contact.
            If txtNit.Text.StartsWith("C") Then
                txtNit.Text = "CF"

                If String.IsNullOrEmpty(txtNombreFac.Text) Then
                    txtNombreFac.Text = "CONSUMIDOR FINAL"
                End If

                If String.IsNullOrEmpty(txtDireccionFac.Text) Then
                    txtDireccionFac.Text = "CIUDAD"
                End If

                txtNombreContactoCobros.Focus()
            Else
                ' With a certifier configured, the NIT is checked through Venta.validarNit and the
                ' returned name always replaces the billing name. A VentaFelException asks whether
                ' to keep the NIT: No returns to the field with its text selected; Yes moves on to
                ' the billing name.
                If certificadorConfigurado() Then
                    Try
                        Dim n As Nit = Venta.validarNit(nuevoNit, False)
                        txtNombreFac.Text = n.nombre
                        If String.IsNullOrEmpty(txtDireccionFac.Text) Then
                            txtDireccionFac.Text = "CIUDAD"
                        End If
                    Catch ex As VentaFelException
                        If DialogResult.No = MessageBox.Show("El NIT ingresado no existe en SAT, ¿desea guardarlo de todas formas?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                            txtNit.Focus()
                            txtNit.SelectAll()
                            Exit Sub
                        Else
                            txtNombreFac.Focus()
                        End If
                    End Try
                Else
                    ' Without a certifier, a local Nit lookup fills both billing name and address
                    ' when the NIT is known, then leaves early. An unknown NIT falls through with
                    ' the billing fields untouched.
                    Dim n As New Nit(nuevoNit)
                    If n.existe Then
                        txtNombreFac.Text = n.nombre
                        txtDireccionFac.Text = n.direccion
                        If String.IsNullOrEmpty(txtDireccionFac.Text) Then
                            txtDireccionFac.Text = "CIUDAD"
                        End If
                        txtNombreContactoCobros.Focus()
                        txtNombreContactoCobros.SelectAll()
                        Exit Sub
                    End If
                End If
                ' Reached after a certifier success, after the user keeps an unknown NIT, or when
                ' the local lookup finds nothing. Only the address gets a default before focus
                ' moves to the billing name.
                If String.IsNullOrEmpty(txtDireccionFac.Text) Then
                    txtDireccionFac.Text = "CIUDAD"
                End If
                txtNombreFac.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Puts focus on the first field of each of the four tabs; other indexes do nothing.
    ''' </summary>
    Private Sub tabCliente_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tabCliente.SelectedIndexChanged
        Select Case tabCliente.SelectedIndex
            Case 0
                cbbTitulo.Focus()
                cbbTitulo.Focus()
            Case 1
                txtDireccion.Focus()
                txtDireccion.SelectAll()
            Case 2
                txtNit.Focus()
                txtNit.SelectAll()
            Case 3
                txtDirEnvio.Focus()
                txtDirEnvio.SelectAll()
                Exit Select
            Case Else
        End Select
    End Sub

    Private Sub txtDirEnvio_TextChanged(sender As Object, e As EventArgs) Handles txtDirEnvio.TextChanged
        If inicializado Then
            m_contacto.direccion_envio = Trim(txtDirEnvio.Text)
        End If
    End Sub

    Private Sub txtZonaEnvio_TextChanged(sender As Object, e As EventArgs) Handles txtZonaEnvio.TextChanged
        If inicializado Then
            m_contacto.zona_envio = Trim(txtZonaEnvio.Text)
        End If
    End Sub

    Private Sub txtDir2Envio_TextChanged(sender As Object, e As EventArgs) Handles txtDir2Envio.TextChanged
        If inicializado Then
            m_contacto.direccion2_envio = Trim(txtDir2Envio.Text)
        End If
    End Sub

    Private Sub cbbMunicipioEnvio_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbMunicipioEnvio.SelectedIndexChanged
        If inicializado Then
            If cbbMunicipioEnvio.SelectedIndex = -1 Then
                m_contacto.municipio_envio = Int32.MinValue
            Else
                m_contacto.municipio_envio = cbbMunicipioEnvio.SelectedValue
            End If
        End If
    End Sub

    Private Sub txtObservaciones_TextChanged(sender As Object, e As EventArgs) Handles txtObservaciones.TextChanged
        If inicializado Then
            m_contacto.observaciones_envios = Trim(txtObservaciones.Text)
        End If
    End Sub

    ''' <summary>
    ''' Entering the general page always lands on the title combo.
    ''' </summary>
    Private Sub pgPersonales_Enter(sender As Object, e As EventArgs) Handles pgGenerales.Enter
        cbbTitulo.Focus()
    End Sub

    Private Sub txtNotas_TextChanged(sender As Object, e As EventArgs) Handles txtNotas.TextChanged
        If inicializado Then
            m_contacto.notas = Trim(txtNotas.Text)
        End If
    End Sub

    ''' <summary>
    ''' Puts the caret at the start without a selection, so entering the notes does not highlight
    ''' their whole text.
    ''' </summary>
    Private Sub txtNotas_Enter(sender As Object, e As EventArgs) Handles txtNotas.Enter
        txtNotas.SelectionLength = 0
        txtNotas.SelectionStart = 0
    End Sub

    Private Sub txtDireccionCobros_TextChanged(sender As Object, e As EventArgs) Handles txtDireccionCobros.TextChanged
        If inicializado Then
            m_contacto.direccion_cobro = Trim(txtDireccionCobros.Text)
        End If
    End Sub

    Private Sub txtZonaCobros_TextChanged(sender As Object, e As EventArgs) Handles txtZonaCobros.TextChanged
        If inicializado Then
            m_contacto.zona_cobro = Trim(txtZonaCobros.Text)
        End If
    End Sub

    Private Sub txtDireccion2Cobros_TextChanged(sender As Object, e As EventArgs) Handles txtDireccion2Cobros.TextChanged
        If inicializado Then
            m_contacto.direccion2_cobro = Trim(txtDireccion2Cobros.Text)
        End If
    End Sub

    Private Sub cbbMunicipioCobros_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbMunicipioCobros.SelectedIndexChanged
        If inicializado Then
            If cbbMunicipioCobros.SelectedIndex = -1 Then
                m_contacto.municipio_cobro = Int32.MinValue
            Else
                m_contacto.municipio_cobro = cbbMunicipioCobros.SelectedValue
            End If
        End If
    End Sub

    Private Sub txtObservacionesCobros_TextChanged(sender As Object, e As EventArgs) Handles txtObservacionesCobros.TextChanged
        If inicializado Then
            m_contacto.observaciones_cobro = Trim(txtObservacionesCobros.Text)
        End If
    End Sub

    Private Sub cbbLista_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbLista.SelectedIndexChanged
        If inicializado Then
            m_contacto.lista_precios = cbbLista.SelectedValue
        End If
    End Sub

    Private Sub txtTelefonoFactura_TextChanged(sender As Object, e As EventArgs) Handles txtTelefonoFactura.TextChanged
        If inicializado Then
            m_contacto.telefono_factura = Trim(txtTelefonoFactura.Text)
        End If
    End Sub

    ''' <summary>
    ''' Each click creates a new history window and replaces the stored reference.
    ''' </summary>
    Private Sub btnVerHistorial_Click(sender As Object, e As EventArgs) Handles btnVerHistorial.Click
        f_historial = New HistorialContacto(m_contacto)
        f_historial.Show()
    End Sub

    ''' <summary>
    ''' Closes every child window opened from this form when it closes, using cerrar_si_se_puede for
    ''' each.
    ''' </summary>
    Private Sub EditarContacto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_historial)
        cerrar_si_se_puede(f_imagen)
        cerrar_si_se_puede(f_contratos)
        cerrar_si_se_puede(f_fecha)
    End Sub

    Private Sub txtUltima_Validated(sender As Object, e As EventArgs) Handles txtUltima.Validated
        If inicializado Then
            m_contacto.ultima_actualizacion = txtUltima.Fecha
        End If
    End Sub

    Private Sub txtDpi_TextChanged(sender As Object, e As EventArgs) Handles txtDpi.TextChanged
        If inicializado Then
            m_contacto.dpi = Trim(txtDpi.Text)
        End If
    End Sub

    Private Sub cbbMunicipioDpi_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbMunicipioDpi.SelectedIndexChanged
        If inicializado Then
            If cbbMunicipioDpi.SelectedIndex = -1 Then
                m_contacto.municipio_dpi = Int32.MinValue
            Else
                m_contacto.municipio_dpi = cbbMunicipioDpi.SelectedValue
            End If
        End If
    End Sub

    Private Sub txtNacionalidad_TextChanged(sender As Object, e As EventArgs) Handles txtNacionalidad.TextChanged
        If inicializado Then
            m_contacto.nacionalidad = Trim(txtNacionalidad.Text)
        End If
    End Sub

    Private Sub txtEstadoCivil_TextChanged(sender As Object, e As EventArgs) Handles txtEstadoCivil.TextChanged
        If inicializado Then
            m_contacto.estado_civil = Trim(txtEstadoCivil.Text)
        End If
    End Sub

    Private Sub cbbBanco_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbBanco.SelectedIndexChanged
        If inicializado Then
            m_contacto.banco = cbbBanco.SelectedValue
        End If
    End Sub

    Private Sub txtCuenta_TextChanged(sender As Object, e As EventArgs) Handles txtCuenta.TextChanged
        If inicializado Then
            m_contacto.cuenta_bancaria = Trim(txtCuenta.Text)
        End If
    End Sub

    ''' <summary>
    ''' Reuses the existing image window when se_puede_abrir allows it, otherwise creates a new one.
    ''' The IsDisposed check keeps Show from running on a disposed window.
    ''' </summary>
    Private Sub btnImagen_Click(sender As Object, e As EventArgs) Handles btnAsignarFoto.Click
        If Not se_puede_abrir(f_imagen) Then
            f_imagen = New SeleccionarImagen(m_contacto, SeleccionarImagen.tipoImagen.JPG)
        End If
        If Not f_imagen.IsDisposed Then
            f_imagen.Show()
            f_imagen.Focus()
        End If
    End Sub

    Private Sub btnContratos_Click(sender As Object, e As EventArgs) Handles btnContratos.Click
        If Not se_puede_abrir(f_contratos) Then
            f_contratos = New ContratosTrabajo(m_contacto)
        End If
        f_contratos.Show()
        f_contratos.Focus()
    End Sub

    ''' <summary>
    ''' The date picker is modal. Choosing a date raises Seleccion, which fechaLiquidacion below
    ''' turns into the print.
    ''' </summary>
    Private Sub btnPrestaciones_Click(sender As Object, e As EventArgs) Handles btnPrestaciones.Click
        If Not se_puede_abrir(f_fecha) Then
            f_fecha = New SeleccionarFecha("Seleccione la fecha del cálculo")
        End If

        f_fecha.ShowDialog(Me)
    End Sub

    Private Sub txtIgss_TextChanged(sender As Object, e As EventArgs) Handles txtIgss.TextChanged
        If inicializado Then
            m_contacto.codigo_igss = Trim(txtIgss.Text)
        End If
    End Sub

    Private Sub txtIgssPrimerNombre_TextChanged(sender As Object, e As EventArgs) Handles txtIgssPrimerNombre.TextChanged
        If inicializado Then
            m_contacto.igss_primer_nombre = txtIgssPrimerNombre.Text.Trim
        End If
    End Sub

    Private Sub txtIgssSegundoNombre_TextChanged(sender As Object, e As EventArgs) Handles txtIgssSegundoNombre.TextChanged
        If inicializado Then
            m_contacto.igss_segundo_nombre = txtIgssSegundoNombre.Text.Trim
        End If
    End Sub

    Private Sub txtIgssPrimerApellido_TextChanged(sender As Object, e As EventArgs) Handles txtIgssPrimerApellido.TextChanged
        If inicializado Then
            m_contacto.igss_primer_apellido = txtIgssPrimerApellido.Text.Trim
        End If
    End Sub

    Private Sub txtIgssSegundoApellido_TextChanged(sender As Object, e As EventArgs) Handles txtIgssSegundoApellido.TextChanged
        If inicializado Then
            m_contacto.igss_segundo_apellido = txtIgssSegundoApellido.Text.Trim
        End If
    End Sub

    Private Sub txtIgssApellidoCasada_TextChanged(sender As Object, e As EventArgs) Handles txtIgssApellidoCasada.TextChanged
        If inicializado Then
            m_contacto.igss_apellido_casada = txtIgssApellidoCasada.Text.Trim
        End If
    End Sub

    Private Sub txtIgssCodigoOcupacion_TextChanged(sender As Object, e As EventArgs) Handles txtIgssCodigoOcupacion.TextChanged
        If inicializado Then
            m_contacto.igss_codigo_actividad = txtIgssCodigoOcupacion.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' These two checkboxes flag the form as modified explicitly; the other handlers in this file
    ''' leave modificado alone.
    ''' </summary>
    Private Sub chkTemporal_CheckedChanged(sender As Object, e As EventArgs) Handles chkTemporal.CheckedChanged
        If inicializado Then
            m_contacto.igss_trabajador_temporal = chkTemporal.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkParcial_CheckedChanged(sender As Object, e As EventArgs) Handles chkParcial.CheckedChanged
        If inicializado Then
            m_contacto.igss_tiempo_contrato_parcial = chkParcial.Checked
            modificado = True
        End If
    End Sub

    Private Sub chkAhorro_CheckedChanged(sender As Object, e As EventArgs) Handles chkAhorro.CheckedChanged
        If inicializado Then
            m_contacto.cuenta_es_ahorro = chkAhorro.Checked
        End If
    End Sub

    Private Sub cbbNivelAcademico_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbNivelAcademico.SelectedIndexChanged
        If inicializado Then
            m_contacto.nivel_academico = cbbNivelAcademico.SelectedValue
        End If
    End Sub

    Private Sub txtTituloObtenido_TextChanged(sender As Object, e As EventArgs) Handles txtTituloObtenido.TextChanged
        If inicializado Then
            m_contacto.titulo_obtenido = txtTituloObtenido.Text.Trim
        End If
    End Sub

    Private Sub cbbPueblo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbPueblo.SelectedIndexChanged
        If inicializado Then
            m_contacto.pueblo_pertenencia = cbbPueblo.SelectedValue
        End If
    End Sub

    Private Sub cbbIdioma_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbIdioma.SelectedIndexChanged
        If inicializado Then
            m_contacto.idioma = cbbIdioma.SelectedValue
        End If
    End Sub

    ''' <summary>
    ''' When the combo is left with no matching item selected, the language is cleared to an empty
    ''' string. The occupation code below follows the same rule.
    ''' </summary>
    Private Sub cbbIdioma_Validated(sender As Object, e As EventArgs) Handles cbbIdioma.Validated
        If inicializado Then
            If IsNothing(cbbIdioma.SelectedItem) Then
                m_contacto.idioma = String.Empty
            End If
        End If
    End Sub

    Private Sub cbbCodigoOcupacion_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCodigoOcupacion.SelectedIndexChanged
        If inicializado Then
            m_contacto.codigo_ocupacion = cbbCodigoOcupacion.SelectedValue
        End If
    End Sub

    Private Sub cbbCodigoOcupacion_Validated(sender As Object, e As EventArgs) Handles cbbCodigoOcupacion.Validated
        If inicializado Then
            If IsNothing(cbbCodigoOcupacion.SelectedItem) Then
                m_contacto.codigo_ocupacion = String.Empty
            End If
        End If
    End Sub

    Private Sub txtCodigoEmpleado_TextChanged(sender As Object, e As EventArgs) Handles txtCodigoEmpleado.TextChanged
        If inicializado Then
            m_contacto.codigo = txtCodigoEmpleado.Text.Trim
        End If
    End Sub

    Private Sub txtNombreContactoCobros_TextChanged(sender As Object, e As EventArgs) Handles txtNombreContactoCobros.TextChanged
        If inicializado Then
            m_contacto.nombre_contacto_cobros = Trim(txtNombreContactoCobros.Text)
        End If
    End Sub

    Private Sub txtTelContactoCobros_TextChanged(sender As Object, e As EventArgs) Handles txtTelContactoCobros.TextChanged
        If inicializado Then
            m_contacto.telefono_contacto_cobros = Trim(txtTelContactoCobros.Text)
        End If
    End Sub

    Private Sub txtEmailContactoCobros_TextChanged(sender As Object, e As EventArgs) Handles txtEmailContactoCobros.TextChanged
        If inicializado Then
            m_contacto.email_contacto_cobros = Trim(txtEmailContactoCobros.Text)
        End If
    End Sub

    ''' <summary>
    ''' Runs after the image window saves. If the contact already has a photo file and the image
    ''' path box is empty, the user is asked whether to delete it, and any answer other than No
    ''' deletes it. An IOException is reported and leaves the picture as it was. In every other case
    ''' the picture box shows whatever file archivoImagen returns.
    ''' </summary>
    Private Sub imagenSeleccionada() Handles f_imagen.Guardado
        Dim archivo As String = archivoImagen(m_contacto)
        If Not String.IsNullOrEmpty(archivo) And String.IsNullOrEmpty(f_imagen.txtImagen.Text) Then
            If DialogResult.No <> MessageBox.Show("¿Desea eliminar la foto actual?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                Try
                    My.Computer.FileSystem.DeleteFile(archivo)
                Catch ex As IO.IOException
                    MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End Try

                picFoto.ImageLocation = ""
            End If
        Else
            picFoto.ImageLocation = archivo
        End If
    End Sub

    ''' <summary>
    ''' Contract changes can alter the current contract or its start date, so seniority is
    ''' recomputed.
    ''' </summary>
    Private Sub onActualizadoContrato() Handles f_contratos.Actualizado
        cargarDatosTrabajo()
    End Sub

    ''' <summary>
    ''' Receives the date chosen in the modal picker opened by btnPrestaciones_Click and prints the
    ''' pre-settlement as of that date.
    ''' </summary>
    Private Sub fechaLiquidacion(ByVal fecha As Date) Handles f_fecha.Seleccion
        imprimirLiquidacion(fecha)
    End Sub

#End Region

End Class
End Namespace
