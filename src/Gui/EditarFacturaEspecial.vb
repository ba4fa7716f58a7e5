' Builds and edits a special-invoice purchase document (a `Compra` with `es_compra` False and type
' `FacturaEspecial`) in a Windows form. The constructor fills the combo boxes and applies
' permissions, then either starts a blank document or loads one by id, and only then sets
' `inicializado`. After that, control events copy each edit into the shared `Compra` held in `m`.
' `guardar` validates `m`, puts the amount into the goods or services bucket for the chosen IVA
' book, and inserts or updates the record. `imprimir` saves pending changes, prepares the report
' and marks the document printed, which locks most fields. Child windows for projects, accounting
' lines, providers and images work on the same `m` and report back through their `Actualizado`
' events.
Imports DORSANIA.Dal.Pg
Imports System.ComponentModel
Imports PerpetuumSoft.Reporting.DOM
Imports PerpetuumSoft.Reporting.Components
Namespace Gui
Public Class EditarFacturaEspecial

#Region "Locales"
    ''' <summary>
    ''' The document being edited. Every control handler reads from or writes to this object, and
    ''' the child windows receive the same instance.
    ''' </summary>
    Private m As Compra

    ''' <summary>
    ''' True after the user types in the NIT box and before that NIT has been looked up.
    ''' `txtNit_Validating` does the lookup only while this flag is set.
    ''' </summary>
    Private nit_modificado As Boolean
    ''' <summary>
    ''' Permissions loaded in `aplicarPermisos`. They decide which panels are shown and whether the
    ''' project and accounting-line windows may open.
    ''' </summary>
    Private permisos As Permiso

    ''' <summary>
    ''' Child windows are declared WithEvents so that their `Actualizado` events reach the handlers
    ''' in the Actualizar region.
    ''' </summary>
    Private WithEvents f_lineas_poliza As EditarLineasPoliza
    Private WithEvents f_lineas As RepartirEnProyectos
    Private WithEvents f_proveedor As EditarContacto
    Private WithEvents f_proveedores As Contactos
    Private f_imagen As SeleccionarImagen

    ''' <summary>
    ''' A new report slot is created for each print, and its RenderCompleted and GetReportParameter
    ''' events are handled below.
    ''' </summary>
    Private WithEvents impresion As PerpetuumSoft.Reporting.Components.InlineReportSlot
    Private WithEvents frmPreview As New PerpetuumSoft.Reporting.View.PreviewForm
#End Region

#Region "Constructor"

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)

        InitializeComponent()

        ' The amount box shares the currency format used to write `m.monto` into it.
        txtMonto.Formato = Constantes.FMoneda

        If Not IsDisposed Then

            Me.id = id
            nuevo_registro = (id = Integer.MinValue)

            ' Combos must be bound first, because `inicializar` reads `SelectedIndex` and
            ' `SelectedValue` from them.
            cargarCbbs()

            aplicarPermisos()

            ' `inicializado` is still False at this point, so filling the controls does not feed
            ' back into `m` or set `nit_modificado`. Otherwise a loaded NIT would trigger a lookup
            ' that clears the stored name and address.
            If nuevo_registro Then
                inicializar()
            Else
                cargarDatos()
            End If

            actualizarImpresa()
            actualizarTotales()

            ' Runs after `actualizarImpresa`, which always enables this button, so the button
            ' stays on only when a provider is linked.
            btnEditar.Enabled = m.idReferenciaContacto > 0

            Me.Text = m.titulo(nuevo_registro)
            Icon = My.Resources.compras
            inicializado = True
        End If
    End Sub

#End Region

#Region "Métodos  de Inicio"
    Private Sub aplicarPermisos()
        ' The form is 720 wide by default. It shrinks to 520 and re-centres the Save and Close
        ' buttons when the right-hand panel ends up with no controls.
        Me.Size = New System.Drawing.Size(720, 645)
        permisos = New Permiso(Integer.MinValue)
        permisos.cargarPermitidos(0)

        ' Without the accounting-lines permission, both the partida group and its totals group are
        ' removed from the form.
        If Not permisos.tareaPermitida(Tarea.Tareas.PartidasContables) Then
            flpDerecha.Controls.Remove(grPartida)
            flpDerecha.Controls.Remove(grTotalesPartida)
        End If

        ' With a single company there is nothing to choose, so the company selector is removed.
        If Empresa.unica Then
            flpDerecha.Controls.Remove(grEmpresa)
        End If

        If flpDerecha.Controls.Count = 0 Then
            Me.Size = New System.Drawing.Size(520, 645)
            btnGuardar.Left = 124
            btnCerrar.Left = 272
        End If
    End Sub

    Private Sub inicializar()
        cbbVence.SelectedIndex = 0
        m = New Compra(Integer.MinValue)
        With m
            ' A new document takes its dates from the server date, the current user, the session's
            ' company, and the first due-term and category in the combos.
            .isr = Constantes.CIsr
            .es_compra = False
            .tipo_documento = TiposDocumento.FacturaEspecial
            .vence = cbbVence.SelectedValue
            .fecha_emision = Servidor.fecha
            ' Operation and accounting dates start equal to the emission date.
            .fecha_operacion = m.fecha_emision
            .fecha_contable = m.fecha_emision
            txtEmision.Fecha = .fecha_emision
            .usuario = ConnString.usuario
            .egreso = cbbCategoria.SelectedValue
            .iva = TipoDocumento.iva(m.tipo_documento)
            .nit = txtNit.Text
            .nombre = txtNombre.Text
            .direccion = txtDireccion.Text
            .telefono = txtTelefono.Text
            .monto = 0
            txtMonto.Text = m.monto.ToString(Constantes.FMoneda)

            .empresa = Sesion.empresa.id
            cbbEmpresa.SelectedValue = m.empresa
            chkAnulada.Checked = False
            .anulado = False
            chkImpresa.Checked = False
            .impresa = False
        End With
        actualizarIVA()
        ' Takes whichever IVA book the bound combo currently shows as the starting book.
        m.libro_iva = cbbLibroIva.SelectedValue
        nit_modificado = False
        ' Overrides the IVA value just written by `actualizarIVA`, so a new document shows zero
        ' IVA.
        lblIVA.moneda = 0
        txtDescripcion.Clear()
        lblProveedor.Text = String.Empty
        nuevo_registro = True
        ' Image buttons stay disabled until the document has been inserted and has an id.
        btnImagen.Enabled = False
        btnVer.Enabled = False
        Me.Text = m.titulo(True)

    End Sub

    Private Sub cargarDatos()
        ' Loads the stored document by id, then copies each field into its control. No handlers
        ' run, because `inicializado` is False.
        m = New Compra(id)
        With m
            txtNit.Text = .nit
            txtNombre.Text = .nombre
            txtDireccion.Text = .direccion
            txtTelefono.Text = .telefono
            txtSerie.Text = .serie
            txtNumero.Text = .numero
            ' The emission date is written as day/month/year text into the date box.
            txtEmision.Text = .fecha_emision.ToString("dd/MM/yyyy")
            cbbVence.SelectedValue = .vence
            cbbCategoria.SelectedValue = .egreso
            txtMonto.Text = .monto.ToString(Constantes.FMoneda)
            txtDescripcion.Text = .concepto
            lblIVA.moneda = m.total_iva
            lblProveedor.Text = New Contacto(m.idReferenciaContacto).nombre_completo
            cbbEmpresa.SelectedValue = .empresa
            chkAnulada.Checked = .anulado
            chkImpresa.Checked = .impresa
        End With

        ' The constructor later replaces this title with `m.titulo(False)`.
        Me.Text = m.ToString()

        actualizarIVA()

        ' Set after `actualizarIVA`, from the value stored on the document.
        cbbLibroIva.SelectedValue = m.libro_iva

        btnLineas.Enabled = True
        btnLineasPartida.Enabled = True
        btnImagen.Enabled = True
        btnVer.Enabled = True

        actualizarImpresa()
    End Sub

    Private Sub cargarCbbs()
        ' The due-term combo's value is the `dias` column, so `m.vence` holds a day count.
        ' `validar` treats any count above zero as credit.
        Dim v As New DataView(Vencimiento.lista())
        With cbbVence
            .DataSource = v
            .DisplayMember = "nombre"
            .ValueMember = "dias"
        End With

        v = New DataView(Egreso.lista_todas)
        With cbbCategoria
            .DataSource = v
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With cbbLibroIva
            ' Only the IVA books offered for special invoices are listed.
            .DataSource = LibroIva.listaFacturaEspecial
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With cbbEmpresa
            .DataSource = Empresa.lista_combo
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

#End Region

#Region "Métodos Generales"

    ''' <summary>
    ''' Refreshes the debit, credit, balance and line-count labels from totals computed on `m`. It
    ''' is also called when the accounting-lines window reports a change.
    ''' </summary>
    Private Sub actualizarTotales()
        lblDebe.moneda = m.total_debe
        lblHaber.moneda = m.total_haber
        lblTotal.moneda = m.saldo
        lblTotalLineasPartida.numero = m.cantidad_lineas
        lblTotalLineas.numero = m.total_lineas_proyectos
    End Sub

    Private Sub verLineas()
        ' Opens only with the Proyectos permission and an enabled button. An already open window
        ' is reused rather than duplicated.
        If permisos.tareaPermitida(Tarea.Tareas.Proyectos) AndAlso btnLineas.Enabled Then
            If Not se_puede_abrir(f_lineas) Then
                ' The second argument is True while the document is not yet printed.
                f_lineas = New RepartirEnProyectos(m, Not m.impresa)
            End If
            f_lineas.Show()
            f_lineas.Focus()
        End If
    End Sub

    Private Sub verLineasPoliza()
        If permisos.tareaPermitida(Tarea.Tareas.PartidasContables) AndAlso btnLineasPartida.Enabled Then
            If Not se_puede_abrir(f_lineas_poliza) Then
                f_lineas_poliza = New EditarLineasPoliza(m)
            End If
            f_lineas_poliza.Show()
            f_lineas_poliza.Focus()
        End If
    End Sub

    Private Sub actualizarNIT()
        ' Copies the linked provider's invoice NIT, name and address into the form.
        ' `nit_modificado` is cleared afterwards, because the text change sets it and would
        ' otherwise trigger a NIT lookup that overwrites this data.
        If m.idReferenciaContacto <> Integer.MinValue Then
            Dim proveedor As New Contacto(m.idReferenciaContacto)
            txtNit.Text = proveedor.nit
            txtNombre.Text = proveedor.nombre_factura
            txtDireccion.Text = proveedor.direccion_factura
            nit_modificado = False
        End If
    End Sub

    Private Sub actualizarIVA()
        With m
            labelAPagar.moneda = .totalPago
            ' The net amount is the total minus IVA. For example, an amount of 112 with 12 of IVA
            ' shows a net of 100.
            labelNeto.moneda = .monto - m.total_iva
            lblIVA.moneda = .total_iva
            labelISR.moneda = .calcularISR
            labelMonto.moneda = .monto
        End With
    End Sub

    Private Sub actualizarImpresa()
        Dim habilitar As Boolean
        ' A printed document has its provider and document fields locked.
        habilitar = Not chkImpresa.Checked

        For Each c As Control In groupProveedor.Controls
            c.Enabled = habilitar
        Next
        ' Re-enabled after the loop so the provider can still be opened for editing.
        btnEditar.Enabled = True

        For Each c As Control In groupDocumento.Controls
            c.Enabled = habilitar
        Next
        ' Both check boxes are re-enabled after the loop so that a printed document can still be
        ' annulled or unmarked as printed.
        chkAnulada.Enabled = True
        chkImpresa.Enabled = True

        cbbEmpresa.Enabled = habilitar
    End Sub

    Private Function validar() As Boolean
        ' Checks the values already copied into `m`, not the controls, in a fixed order. The first
        ' failure shows a warning, focuses its field and stops the checks.
        If String.IsNullOrEmpty(m.nit) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "NIT"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNit.Focus()
            Return False
        ElseIf String.IsNullOrEmpty(m.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNombre.Focus()
            Return False
        ElseIf String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNumero.Focus()
            Return False
        ElseIf m.fecha_emision = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtEmision.Focus()
            Return False
        ElseIf m.monto = 0 Then
            MessageBox.Show(String.Format(My.Resources.DebeSerMayorIgualA, "el monto", "Q0.00"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtMonto.Focus()
            Return False
        ElseIf m.vence > 0 And m.idReferenciaContacto <= 0 Then
            MessageBox.Show("Los gastos al crédito requieren un proveedor.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            btnBuscar.Focus()
            Return False
        End If

        Return True
    End Function

    Protected Overrides Sub guardar()

        If validar() Then
            ' Moving focus away lets the field being edited raise its Validated event, so its
            ' value reaches `m` before the record is written.
            btnImprimir.Focus()
            Try

                ' All five IVA breakdown amounts are zeroed first, so a change of book leaves no
                ' stale amount in another bucket.
                m.bienes = 0
                m.servicios = 0
                m.combustible = 0
                m.importaciones = 0
                m.peqcontrib = 0

                ' The whole amount goes into one bucket. For example, the Compras book with an
                ' amount of 500 gives bienes = 500 and servicios = 0. Any other book leaves every
                ' bucket at zero.
                Select Case m.libro_iva
                    Case LibroIva.Tipos.Compras
                        m.bienes = m.monto
                    Case LibroIva.Tipos.ComprasServicios
                        m.servicios = m.monto
                End Select

                If nuevo_registro Then
                    ' After the first insert the form switches to edit mode and keeps the new id,
                    ' so the next save updates instead of inserting again.
                    m.insert()
                    nuevo_registro = False
                    id = m.id
                    btnImagen.Enabled = True
                    btnVer.Enabled = True
                Else
                    m.update(False, False)
                End If
                ' Notifies listeners of this form that the document with this id changed.
                OnActualizado(m.id)

                btnLineasPartida.Enabled = True

                reset(btnLineas)

                Me.Text = m.titulo(nuevo_registro)

                ' Offers to review the accounting lines only when some exist and the document was
                ' modified.
                If m.cantidad_lineas > 0 And modificado Then
                    If DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", Application.ProductName, MessageBoxButtons.YesNo) Then
                        verLineasPoliza()
                    End If
                End If

            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub

#End Region

#Region "Controles"
#Region "Texto"
    Private Sub txtNit_TextChanged(sender As Object, e As EventArgs) Handles txtNit.TextChanged
        ' Each text handler is gated by `inicializado`, so programmatic loading never overwrites
        ' `m`.
        If inicializado Then
            m.nit = txtNit.Text
            nit_modificado = True
        End If
    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m.nombre = txtNombre.Text
        End If
    End Sub

    Private Sub txtDireccion_TextChanged(sender As Object, e As EventArgs) Handles txtDireccion.TextChanged
        If inicializado Then
            m.direccion = txtDireccion.Text
        End If
    End Sub

    Private Sub txtTelefono_TextChanged(sender As Object, e As EventArgs) Handles txtTelefono.TextChanged
        If inicializado Then
            m.telefono = txtTelefono.Text
        End If
    End Sub


    Private Sub txtSerie_TextChanged(sender As Object, e As EventArgs) Handles txtSerie.TextChanged
        If inicializado Then
            m.serie = txtSerie.Text
            ' Series and number are part of the window title, so the title is rebuilt on each
            ' keystroke.
            Me.Text = m.titulo(nuevo_registro)
        End If
    End Sub

    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m.numero = txtNumero.Text
            Me.Text = m.titulo(nuevo_registro)
        End If
    End Sub

#End Region

#Region "Area"
    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If inicializado Then
            ' Dates are taken on Validated, so `m` changes only when focus leaves the box. The
            ' accounting date follows the emission date.
            m.fecha_emision = txtEmision.Fecha
            m.fecha_contable = m.fecha_emision
        End If
    End Sub

    Private Sub cbbVence_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbVence.SelectedIndexChanged
        If inicializado Then
            m.vence = cbbVence.SelectedValue
        End If
    End Sub

    Private Sub cbbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCategoria.SelectedIndexChanged
        If inicializado Then
            m.egreso = cbbCategoria.SelectedValue
        End If
    End Sub

    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If inicializado Then
            ' The amount reaches `m` only when focus leaves the box, and the IVA labels are
            ' refreshed at the same moment.
            m.monto = txtMonto.Numero
            actualizarIVA()
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m.concepto = txtDescripcion.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub txtNit_Validating(sender As Object, e As CancelEventArgs) Handles txtNit.Validating
        ' Looks up the typed NIT once. The name, address and phone are cleared before refilling,
        ' and each refill reaches `m` through the TextChanged handlers.
        If nit_modificado Then
            Dim datosNit As New Nit(txtNit.Text)
            txtDireccion.Clear()
            txtNombre.Clear()
            txtTelefono.Clear()
            ' Either way the NIT is looked up only once, so leaving the field again keeps an
            ' edited name, address and phone.
            If datosNit.existe Then
                txtNombre.Text = datosNit.nombre
                txtDireccion.Text = datosNit.direccion
                txtTelefono.Text = datosNit.telefono
                ' For documents that carry IVA, the book comes from the NIT's data, with the
                ' current book passed in to the lookup. The combo is then moved to match.
                If m.lleva_iva Then
                    m.libro_iva = datosNit.ultimo_libro(m.libro_iva)
                    cbbLibroIva.SelectedValue = m.libro_iva
                End If
                nit_modificado = False
                txtSerie.Focus()
            Else
                nit_modificado = False
                txtNombre.Focus()
            End If
        End If
    End Sub
#End Region

#Region "Botones"
#End Region

#End Region

#Region "Form"
    Private Sub btnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        verLineas()
    End Sub

    Private Sub EditarFacturaEspecial_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Closes every child window opened from this form when the form closes.
        cerrar_si_se_puede(f_lineas)
        cerrar_si_se_puede(f_lineas_poliza)
        cerrar_si_se_puede(f_proveedor)
        cerrar_si_se_puede(f_proveedores)
        cerrar_si_se_puede(f_imagen)
    End Sub

    Private Sub EditarFacturaEspecial_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F1 opens the project split, F2 opens the accounting lines, and Ctrl+P prints.
        If e.KeyCode = Keys.F1 Then
            verLineas()
        End If
        If e.KeyCode = Keys.F2 Then
            verLineasPoliza()
        End If
        If e.KeyCode = Keys.P And e.Control Then
            imprimir()
        End If
    End Sub

    Private Sub btnLineasPartida_Click(sender As Object, e As EventArgs) Handles btnLineasPartida.Click
        verLineasPoliza()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        If Not se_puede_abrir(f_proveedores) Then
            ' The contact list's `Actualizado` event passes the chosen contact id to
            ' `proveedorActualizado`.
            f_proveedores = New Contactos(True, Contactos.tipoContacto.Todos)
        End If

        f_proveedores.Show()
        f_proveedores.Focus()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If Not m.idReferenciaContacto = Integer.MinValue Then
            If Not se_puede_abrir(f_proveedor) Then
                f_proveedor = New EditarContacto(m.idReferenciaContacto, "")
            End If

            f_proveedor.Show()
            f_proveedor.Focus()
        End If
    End Sub

    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        ' Unlinks the provider by storing `Integer.MinValue`, and marks the form modified so that
        ' printing saves first.
        m.idReferenciaContacto = Integer.MinValue
        lblProveedor.Text = String.Empty
        btnEditar.Enabled = False
        modificado = True
    End Sub

    Private Sub cbbLibroIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbLibroIva.SelectedIndexChanged
        If inicializado Then
            ' Setting `m.libro_iva` here decides which bucket `guardar` fills.
            m.libro_iva = CInt(cbbLibroIva.SelectedValue)
        End If
    End Sub

    Private Sub cbbEmpresa_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbEmpresa.SelectedIndexChanged
        If inicializado Then
            m.empresa = cbbEmpresa.SelectedValue
        End If
    End Sub

    Private Sub chkImpresa_CheckedChanged(sender As Object, e As EventArgs) Handles chkImpresa.CheckedChanged
        If inicializado Then
            ' Marking the document printed locks its fields at once through `actualizarImpresa`.
            m.impresa = chkImpresa.Checked
            actualizarImpresa()
        End If
    End Sub

    Private Sub chkAnulada_CheckedChanged(sender As Object, e As EventArgs) Handles chkAnulada.CheckedChanged
        If inicializado Then
            m.anulado = chkAnulada.Checked
        End If
    End Sub

    Private Sub btnImagen_Click(sender As Object, e As EventArgs) Handles btnImagen.Click
        If Not se_puede_abrir(f_imagen) Then
            f_imagen = New SeleccionarImagen(m, SeleccionarImagen.tipoImagen.PDF)
        End If
        f_imagen.Show()
        f_imagen.Focus()
    End Sub

    Private Sub btnVer_Click(sender As Object, e As EventArgs) Handles btnVer.Click
        ' Shows the stored image. If its file cannot be found, the image picker opens instead.
        Try
            Sesion.verImagen(m)
        Catch file As IO.FileNotFoundException
            If Not se_puede_abrir(f_imagen) Then
                f_imagen = New SeleccionarImagen(m, SeleccionarImagen.tipoImagen.PDF)
            End If
            f_imagen.Show()
            f_imagen.Focus()
        End Try
    End Sub
#End Region

#Region "Preview"
    Private Sub imprimir()
        ' Proceeds when nothing is modified, or when the user confirms that changes will be saved
        ' first. Cancel stops printing.
        If Not modificado OrElse Not (DialogResult.Cancel = MessageBox.Show("Antes de imprimir se guardarán los cambios, ¿desea continuar?", Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question)) Then
            If modificado Then
                guardar()
                ' A save that failed leaves the changes unsaved, so nothing is printed.
                If modificado Then Exit Sub
            End If
            ' A fresh slot and an empty report list are used for each print, so earlier reports
            ' are not reused.
            impresion = New PerpetuumSoft.Reporting.Components.InlineReportSlot
            ReportManager1.Reports.Clear()

            Try
                m.template(ReportManager1, impresion)
                ' Preparing the report raises RenderCompleted, which opens the preview.
                impresion.Prepare()

                If Not m.impresa Then
                    ' Checking the box runs its handler, which sets `m.impresa` and locks the
                    ' fields before the update writes the printed flag.
                    chkImpresa.Checked = True
                    m.update(False, True)
                End If
                actualizarImpresa()
                reset(btnCerrar)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Cursor = Cursors.Default
            End Try
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        imprimir()
    End Sub

    Private Sub ImpresionFacturaRenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles impresion.RenderCompleted
        Try
            ' The preview is owned by this form. If opening it throws an
            ' InvalidOperationException, no preview is shown and no message appears.
            frmPreview = New PerpetuumSoft.Reporting.View.PreviewForm(impresion)
            frmPreview.Show(Me)
        Catch ex As InvalidOperationException
        End Try
    End Sub

    Private Sub ImpresionFacturaGetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles impresion.GetReportParameter
        ' Parameters are filled only when the template defines some. The amount is written in
        ' words with the singular and plural currency names.
        If e.Parameters.Count <> 0 Then
            e.Parameters("total_letras").Value = spell_numero(m.monto, "QUETZAL", "QUETZALES")
            e.Parameters("usuario").Value = m.usuario
        End If
    End Sub
#End Region

#Region "Actualizar"
    Private Sub actualizar() Handles f_lineas_poliza.Actualizado
        actualizarTotales()
    End Sub

    ''' <summary>
    ''' The project window changes only the project-lines total, so only that label is refreshed.
    ''' </summary>
    Private Sub actualizarLineas() Handles f_lineas.Actualizado
        lblTotalLineas.numero = m.total_lineas_proyectos
    End Sub

    ''' <summary>
    ''' Handles both the provider editor and the contact list. It links the chosen contact, copies
    ''' its invoice data through `actualizarNIT`, and marks the form modified.
    ''' </summary>
    Private Sub proveedorActualizado(ByVal id As Object) Handles f_proveedor.Actualizado, f_proveedores.Actualizado
        lblProveedor.Text = New Contacto(CInt(id)).nombre_completo
        m.idReferenciaContacto = CInt(id)
        actualizarNIT()
        btnEditar.Enabled = m.idReferenciaContacto > Integer.MinValue
        modificado = True
    End Sub
#End Region

End Class
End Namespace
