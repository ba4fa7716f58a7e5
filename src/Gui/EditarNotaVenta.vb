' Creates and edits sales credit notes: the constructor loads an existing NotaVenta or marks the
' record as new, Load fills the series list and the header controls, and the change handlers copy
' later edits into the shared model m. guardar checks the required header fields, inserts or
' updates m, and then enables the line, accounting-entry, project and print actions. The lines,
' accounting-entry, project-split and contact windows all get this same m, and their Actualizado
' events refresh the totals and customer data here. Printing saves first, certifies an electronic
' note that has no UUID yet, fills a report template and prints it once rendering completes.
Imports DORSANIA.Dal.Pg
Imports PerpetuumSoft.Reporting.Components
Imports System.Drawing.Printing
Imports PerpetuumSoft.Reporting.View

Namespace Gui
Public Class EditarNotaVenta
    ''' <summary>
    ''' The note being edited, shared with every child window opened from here. For a new record it
    ''' stays Nothing until Load calls inicializar, which is why actualizar_serie tests it before
    ''' use.
    ''' </summary>
    Private m As NotaVenta
    Private WithEvents f_partida As EditarLineasPoliza
    Private WithEvents f_lineas As EditarLineasNotaVenta
    Private WithEvents f_cliente As EditarContacto
    Private WithEvents f_clientes As Contactos
    Private WithEvents f_lineas_proyecto As RepartirEnProyectos
    ' Electronic notes (EditarNotaVentaDTE, or a note of an electronic series) use the DTE series.
    Protected electronica As Boolean
    ''' <summary>
    ''' Integer.MinValue is the sentinel for a new note. cargar_cbb runs before the record is loaded
    ''' so the VAT-book combo already has a data source when Load assigns its SelectedValue.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        InitializeComponent()
        Me.id = id
        nuevo_registro = (id = Integer.MinValue)
        cargar_cbb()
        If Not nuevo_registro Then m = New NotaVenta(id)
        aplicar_permisos()
        Icon = My.Resources.proveedores
    End Sub
    Private Sub EditarNotaVenta_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The series must be filled before inicializar reads cbbSerie.SelectedValue. For a new
        ' note m is still Nothing, so only the electronica flag chooses between the DTE and
        ' non-DTE lists.
        actualizar_serie()
        ' With no series, inicializar would call ToString on a Nothing SelectedValue, so the form
        ' closes instead.
        If cbbSerie.Items.Count = 0 Then
            MessageBox.Show("Debe configurar al menos una serie de notas de crédito en Operación -> Mantenimiento -> Series de Venta.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Close()
            Return
        End If
        If nuevo_registro Then
            ' The server date is set first because inicializar copies txtEmision.Fecha into
            ' m.emision; the next assignment writes that value back to the control.
            txtEmision.Fecha = Servidor.fecha
            inicializar()
            txtEmision.Fecha = m.emision
        Else
            ' These actions need a saved record, so they start enabled only for an existing note;
            ' a new note enables them after its first successful guardar.
            btnLineasPartida.Enabled = True
            btnLineas.Enabled = True
            btnImprimir.Enabled = True
            btnLineasProyectos.Enabled = True
            With m
                txtNit.Text = .nit
                txtNombre.Text = .nombre
                txtDireccion.Text = .direccion
                ' The contact is read only to show its full name. NIT, name and address come from
                ' the note itself, so they can differ from the contact's current data.
                Dim c As New Contacto(.cliente)
                lblCliente.Text = c.nombre_completo

                cbbSerie.SelectedValue = .serie
                txtNumero.Text = .numero
                txtEmision.Fecha = .emision
                cbbLibroIva.SelectedValue = .libro_iva
                txtDescripcion.Text = .concepto
            End With
        End If
        actualizar_totales()
        Text = m.ToString(nuevo_registro)
        ' Set last so that handlers gated on inicializado ignore the programmatic fills above and
        ' do not write them back into m.
        inicializado = True
    End Sub
    Private Sub actualizar_serie()
        With cbbSerie
            ' The DTE list is used when the form is electronic or the loaded note is electronic;
            ' for a new note m is Nothing and only the flag counts.
            .DataSource = If(electronica OrElse (m IsNot Nothing AndAlso m.es_electronica), SerieVenta.lista_combo_dte(TiposDocumento.NotaCreditoVenta), SerieVenta.lista_combo_sin_dte(TiposDocumento.NotaCreditoVenta))
            .DisplayMember = "serie"
            .ValueMember = "serie"
            If .Items.Count > 0 Then
                ' The first series is the default. SelectedIndex -1 on an empty list is what Load
                ' detects to close the form.
                .SelectedIndex = 0
            Else
                .SelectedIndex = -1
            End If
        End With
    End Sub
    Private Sub aplicar_permisos()
        Me.Size = New Size(680, 525)
        ' Without PartidasContables permission the accounting-entry totals group is removed from
        ' the layout.
        If Not Permiso.permitido(Tarea.Tareas.PartidasContables) Then flpDerecha.Controls.Remove(grTotalesPartida)
    End Sub
    Private Sub inicializar()
        ' The MinValue id builds an unsaved note. Its number comes from NotaVenta.siguiente for
        ' the selected series and is shown in txtNumero while inicializado is still false, so
        ' TextChanged does not copy it again.
        m = New NotaVenta(Integer.MinValue)
        m.tipo_documento = TiposDocumento.NotaCreditoVenta
        With m
            .serie = cbbSerie.SelectedValue.ToString
            .numero = NotaVenta.siguiente(.serie)
            txtNumero.Text = .numero
            .emision = txtEmision.Fecha
            .iva = Sesion.iva
            .monto = 0
            .usuario = ConnString.usuario
            .fecha_operacion = Servidor.fecha
            .libro_iva = cbbLibroIva.SelectedValue
            .empresa = Sesion.empresa.id
        End With
        txtDescripcion.Clear()
        nuevo_registro = True
    End Sub
    ''' <summary>
    ''' Recomputes every summary label from m. It is called after Load, after a customer change that
    ''' deletes lines, and when the lines or accounting-entry windows report an update.
    ''' </summary>
    Private Sub actualizar_totales()
        lblDebe.moneda = m.total_debe
        lblHaber.moneda = m.total_haber
        lblSaldo.moneda = m.saldo
        lblLineasPartida.numero = m.cantidad_lineas
        lblTotalLineas.numero = m.total_lineas()
        labelTotal.moneda = m.monto
        lblProyectos.numero = m.cantidad_lineas_proyectos
    End Sub
    Private Sub ver_lineas()
        If (btnLineas.Enabled) Then
            ' If the lines window is still open it is reused, otherwise a new one is built on the
            ' same m. This keeps one window per role, so edits there act directly on this note.
            If Not Utilidades.se_puede_abrir(f_lineas) Then f_lineas = New EditarLineasNotaVenta(m, True)
            f_lineas.Show()
            f_lineas.Focus()
        End If
    End Sub
    Private Sub ver_lineas_partida()
        If Not Utilidades.se_puede_abrir(f_partida) Then f_partida = New EditarLineasPoliza(m)
        f_partida.Show()
        f_partida.Focus()
    End Sub
    Private Sub cargar_cbb()
        With cbbLibroIva
            .DataSource = LibroIva.lista_ventas
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub
    Private Sub buscar_clientes()
        ' Owner is reassigned on every open, including when an existing search window is reused.
        If Not Utilidades.se_puede_abrir(f_clientes) Then f_clientes = New Contactos(True, Contactos.tipoContacto.Clientes)
        f_clientes.Owner = Me
        f_clientes.Show()
        f_clientes.Focus()
    End Sub
    Private Sub ver_lineas_proyecto()
        If btnLineasProyectos.Enabled Then
            If Not Utilidades.se_puede_abrir(f_lineas_proyecto) Then f_lineas_proyecto = New RepartirEnProyectos(m, True)
            f_lineas_proyecto.Show()
            f_lineas_proyecto.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Checks run in order and stop at the first empty field, which is reported and focused.
    ''' Integer.MinValue in cliente means no customer has been chosen.
    ''' </summary>
    Protected Overrides Sub guardar()
        'si no hay un solo campo vacio...
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNumero.Focus()
        ElseIf m.emision = Date.MinValue Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtEmision.Focus()
        ElseIf String.IsNullOrEmpty(m.nit) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "NIT"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNit.Focus()
        ElseIf String.IsNullOrEmpty(m.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNombre.Focus()
        ElseIf m.cliente = Integer.MinValue Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Cliente"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            btnBuscar.Focus()
        Else
            'guardar el registro
            Try
                If nuevo_registro Then
                    m.insert()
                    nuevo_registro = False
                    ' After the first insert, the form's id takes the database id, so later saves
                    ' take the update branch.
                    id = m.id
                Else
                    ' An existing note's amount is recomputed from m.total before updating. A new
                    ' note is inserted with the monto set in inicializar.
                    m.monto = m.total
                    m.update()
                End If
                ' Listeners get the saved id. The title is rebuilt now that nuevo_registro is
                ' false.
                OnActualizado(m.id)
                Text = m.ToString(nuevo_registro)
                reset(btnLineas)
                btnLineasPartida.Enabled = True
                btnImprimir.Enabled = True
                btnLineasProyectos.Enabled = True
                ' An open project-split window gets the amount still left to assign after the
                ' save.
                If Utilidades.se_puede_abrir(f_lineas_proyecto) Then
                    f_lineas_proyecto.lblTotal.moneda = m.por_asignar_a_proyectos
                End If
                ' The accounting entry is offered for review only when it already has lines and
                ' the form is flagged as modified.
                If m.cantidad_lineas > 0 And modificado Then
                    If DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", Application.ProductName, MessageBoxButtons.YesNo) Then ver_lineas_partida()
                End If
            Catch ex As MesCerradoException      'si la inserción de la partida genera una excepción de mes cerrado
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As Dal.LlaveDuplicadaException
                MessageBox.Show("El número ingresado ya existe.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNumero.Focus()
                txtNumero.SelectAll()
            Catch ex As Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub

    Private Sub cbbLibroIva_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbLibroIva.SelectedIndexChanged
        If inicializado Then
            m.libro_iva = cbbLibroIva.SelectedValue
            ' Changing the VAT book recomputes m.iva from m.total_iva under the new book.
            m.iva = m.total_iva
        End If
    End Sub
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If (inicializado) Then
            m.numero = txtNumero.Text
            Text = m.ToString(nuevo_registro)
        End If
    End Sub
    ''' <summary>
    ''' Validated fires only after the date control passes validation on leaving, so m.emision is
    ''' not updated on each keystroke.
    ''' </summary>
    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If inicializado Then m.emision = txtEmision.Fecha
    End Sub
    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then m.concepto = txtDescripcion.Text
    End Sub
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub EditarNotaVenta_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_partida)
        Utilidades.cerrar_si_se_puede(f_lineas)
        Utilidades.cerrar_si_se_puede(f_lineas_proyecto)
        Utilidades.cerrar_si_se_puede(f_clientes)
        Utilidades.cerrar_si_se_puede(f_cliente)
    End Sub

    Private Sub EditarNotaVenta_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 And btnLineasPartida.Enabled Then
            If Permiso.permitido(Tarea.Tareas.PartidasContables) Then ver_lineas_partida()
        End If
        If e.KeyCode = Keys.P And e.Control Then
            If btnImprimir.Enabled Then imprimir()
        End If
        If e.KeyCode = Keys.F1 And btnLineas.Enabled Then
            ver_lineas()
        End If

        If e.KeyCode = Keys.F4 Then
            ver_lineas_proyecto()
        End If
    End Sub

    Private Sub btnLineasPartida_Click(sender As Object, e As EventArgs) Handles btnLineasPartida.Click
        ver_lineas_partida()
    End Sub

    Private Sub cbbserie_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSerie.SelectedIndexChanged
        ' Only the series is stored. The number keeps whatever txtNumero holds and is not
        ' re-derived from the new series.
        If inicializado Then m.serie = cbbSerie.SelectedValue.ToString
    End Sub

    Private Sub txtNit_TextChanged(sender As Object, e As EventArgs) Handles txtNit.TextChanged
        ' NIT, name and address are copied into m only while modificado is true, unlike the other
        ' fields, which depend on inicializado.
        If (modificado) Then
            m.nit = txtNit.Text
        End If
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If (modificado) Then
            m.nombre = txtNombre.Text
        End If
    End Sub

    Private Sub txtDireccion_TextChanged(sender As Object, e As EventArgs) Handles txtDireccion.TextChanged
        If (modificado) Then
            m.direccion = txtDireccion.Text
        End If
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        ' Opens the edit window only when a customer is assigned.
        If m.cliente <> Integer.MinValue Then
            If Not Utilidades.se_puede_abrir(f_cliente) Then f_cliente = New EditarContacto(m.cliente, "")
            f_cliente.Show()
            f_cliente.Focus()
        End If
    End Sub

    Private Sub btnQuitarContacto_Click(sender As Object, e As EventArgs) Handles btnQuitarContacto.Click
        ' Clearing sets the MinValue sentinel, which guardar rejects as an empty Cliente field.
        m.cliente = Integer.MinValue
        lblCliente.Text = String.Empty
        modificado = True
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        buscar_clientes()
    End Sub

    Private Sub btnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        imprimir()
    End Sub

    Private Sub btnLineasProyectos_Click(sender As Object, e As EventArgs) Handles btnLineasProyectos.Click
        ver_lineas_proyecto()
    End Sub

    Private Sub actualizar_poliza() Handles f_partida.Actualizado
        actualizar_totales()
    End Sub
    ''' <summary>
    ''' Handles both the search list and the contact editor. If a different contact is picked while
    ''' the note has lines, the lines are deleted and the amount recomputed. For example, switching
    ''' from contact 5 to 8 on a note with 3 lines empties it, while saving contact 5 again keeps
    ''' them.
    ''' </summary>
    Private Sub actualiza(id) Handles f_clientes.Actualizado, f_cliente.Actualizado
        Dim cnt As New Contacto(id)
        If cnt.id <> m.cliente And m.total_lineas > 0 Then
            m.borrar_lineas()
            m.monto = m.total
            actualizar_totales()
        End If
        m.cliente = cnt.id
        lblCliente.Text = cnt.nombre_completo
        ' Each value is written to both the control and m, so m is updated even when the
        ' TextChanged handlers skip the copy.
        txtNit.Text = cnt.nit
        m.nit = cnt.nit
        txtNombre.Text = cnt.nombre_factura
        m.nombre = cnt.nombre_factura
        txtDireccion.Text = cnt.direccion_factura
        m.direccion = cnt.direccion_factura
        modificado = True
    End Sub

    Private Sub actualizar_lineas() Handles f_lineas.Actualizado
        actualizar_totales()
        ' A change in the lines window also notifies this form's own listeners, using its current
        ' id.
        OnActualizado(id)
    End Sub

#Region "Impresion"
    ''' <summary>
    ''' EncabezadoNota drives rendering and raises the events handled below. DetalleNota is passed
    ''' only to the non-electronic template.
    ''' </summary>
    Private WithEvents EncabezadoNota As New InlineReportSlot
    Private WithEvents DetalleNota As New InlineReportSlot
    Private Sub imprimir()
        ' A note with no lines cannot print. A modified note asks for confirmation, and Cancel
        ' aborts. An unmodified note still goes through guardar before printing.
        If m.total_lineas = 0 Then
            MessageBox.Show("No puede imprimir una nota sin detalle.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        ElseIf Not modificado OrElse (DialogResult.Cancel <> MessageBox.Show("Antes de imprimir se guardarán los cambios, ¿desea continuar?", Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)) Then
            ' impresa is set before guardar so the printed flag is stored with this save.
            m.impresa = True
            guardar()
            ' A save that failed leaves the changes unsaved, so nothing is printed or certified.
            If modificado Then Exit Sub
            imprimir_formato()
        End If
    End Sub

    Private Sub imprimir_formato()
        Try
            If m.es_electronica Then
                ' An electronic note is certified before its first print.
                If String.IsNullOrEmpty(m.fel_uuid) Then m.certificarFEL(Venta.validarNit(m.nit, False).tipo)
                m.template_fel(ReportManager1, EncabezadoNota)
            Else
                m.template_formato(ReportManager1, EncabezadoNota, DetalleNota)
            End If
            ' Prepare only starts rendering. The actual print happens in the RenderCompleted
            ' handler.
            EncabezadoNota.Prepare()
        Catch e As Exception
            MessageBox.Show(e.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Any failure in certifying or building the template is shown, and the cursor is reset
            ' to default.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' When rendering finishes, a preview form is built and its viewer sends the report straight to
    ''' the printer. An InvalidOperationException from this step is swallowed.
    ''' </summary>
    Private Sub ImpresionFacturaRenderCompleted(sender As Object, e As EventArgs) Handles EncabezadoNota.RenderCompleted
        Try
            Dim f As New PreviewForm(EncabezadoNota)
            f.ReportViewer.Show()
            f.ReportViewer.PrintReport()
        Catch ex As InvalidOperationException
        End Try
    End Sub
    Private Sub ImpresionFacturaGetReportParameter(sender As Object, e As GetReportParameterEventArgs) Handles EncabezadoNota.GetReportParameter
        ' A template without parameters is left untouched, since every named lookup below would
        ' fail on it.
        If e.Parameters.Count = 0 Then Return
        ' Company data comes from Sesion, and the FEL fields come from m. They are empty until
        ' certification has filled them.
        e.Parameters("empresa").Value = Sesion.empresa.nombre
        e.Parameters("razon").Value = Sesion.empresa.razon
        e.Parameters("nit").Value = Sesion.empresa.nit
        e.Parameters("direccion").Value = Sesion.empresa.direccion_fiscal
        e.Parameters("establecimiento").Value = Sesion.empresa.establecimiento
        'VALIDACION DE FEL
        e.Parameters("uuid").Value = m.fel_uuid
        e.Parameters("serie_sat").Value = m.fel_serie
        e.Parameters("numero_sat").Value = m.fel_numero
        e.Parameters("nit_certificador").Value = m.fel_nit_certificador
        e.Parameters("nombre_certificador").Value = m.fel_nombre_certificador
        ' The certifier timestamp uses a fixed year-month-day, 24-hour format, independent of the
        ' machine culture.
        e.Parameters("timestamp_certificador").Value = m.fel_timestamp_certificador.ToString("yyyy-MM-dd HH:mm:ss")
        'FIN VALIDACION FEL
        e.Parameters("serie").Value = m.serie
        e.Parameters("numero").Value = m.numero
        e.Parameters("emision").Value = m.emision.ToString("dd/MM/yyyy")
        e.Parameters("nit_cliente").Value = m.nit
        e.Parameters("nombre_cliente").Value = m.nombre
        e.Parameters("direccion_cliente").Value = m.direccion
        e.Parameters("observaciones").Value = m.concepto
        ' The total is formatted with Constantes.FMoneda and also spelled out by
        ' Utilidades.spell_numero from the same m.total.
        e.Parameters("total").Value = m.total.ToString(Constantes.FMoneda)
        e.Parameters("total_letras").Value = Utilidades.spell_numero(m.total)
        e.Parameters("cajero").Value = m.usuario
        ' The print time comes from the local clock, unlike the emission default, which is taken
        ' from Servidor.fecha.
        e.Parameters("fecha_impresion").Value = Date.Now.ToString("dd/MM/yy HH:mm:ss")
    End Sub
#End Region
End Class
End Namespace
