' Edits one expense document, a Compra with es_compra set to False. The constructor binds the
' combo boxes, then builds a blank record with inicializar or loads a stored one with
' cargar_datos, and only then sets inicializado. While inicializado is True, each change or
' Validated handler writes straight into the shared m_compra, so filling controls in code during
' load does not feed back into the record. guardar validates, then inserts or updates m_compra,
' and the save-and-new button then calls nuevo to start another record for the same party. Child
' windows are reused while open, and their Actualizado events refresh the totals and supplier
' shown here.
Imports System.ComponentModel
Imports System.IO
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Windows.Forms
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports DORSANIA.General.Controles
Imports DORSANIA.General.Controles.Edicion
Imports DORSANIA.Gui.Editar
Namespace Gui
Public Class EditarGasto

#Region "Variables privadas"
    ''' <summary>
    ''' The single record every handler reads and writes; inicializar, nuevo and cargar_datos
    ''' replace it with a new Compra.
    ''' </summary>
    Dim m_compra As Compra
    ''' <summary>
    ''' Set when the NIT text is edited after initialisation; txtNit_Validating looks the NIT up
    ''' only while this is True, and every path that fills the party data resets it.
    ''' </summary>
    Dim nit_modificado As Boolean
    ''' <summary>
    ''' Outcome of the last guardar call; btnGuardarNuevo_Click reads it to decide whether to reset
    ''' the form.
    ''' </summary>
    Dim guardado As Boolean
    ''' <summary>
    ''' Permissions cached at construction; ver_lineas_poliza checks them again, so the F2 shortcut
    ''' honours the same rule that removed the partida groups.
    ''' </summary>
    Dim permisos As Permiso
    ''' <summary>
    ''' The child windows are declared WithEvents so their Actualizado events reach the handlers at
    ''' the end of the class; each one is reused while se_puede_abrir reports it open, and all are
    ''' closed with this form.
    ''' </summary>
    Private WithEvents f_lineas_poliza As EditarLineasPoliza
    Private WithEvents f_lineas As RepartirEnProyectos
    Private WithEvents f_proveedor As EditarContacto
    Private WithEvents f_proveedores As Contactos
    ''' <summary>
    ''' Not WithEvents, so nothing here reacts when an image is chosen.
    ''' </summary>
    Private f_imagen As SeleccionarImagen
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Integer.MinValue as id means a new record. The order matters: the combos must be bound
    ''' before inicializar reads their SelectedValue, permissions trim the layout before data loads,
    ''' and m_compra must exist before the totals and btnEditar lines read it. inicializado is set
    ''' last, so the change events raised while filling controls leave m_compra untouched.
    ''' </summary>
    Sub New(Optional ByVal id As Integer = Integer.MinValue)
        InitializeComponent()

        txtMonto.Formato = Constantes.FMoneda
        cargar_cbbs()
        Me.id = id
        nuevo_registro = (id = Integer.MinValue)

        txtBienes.Formato = Constantes.FMoneda
        txtServicios.Formato = Constantes.FMoneda
        txtCombustible.Formato = Constantes.FMoneda
        txtExento.Formato = Constantes.FMoneda
        aplicarPermisos()

        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If
        actualizarTotalesPartida()
        ' Edit is offered only when the record holds a positive contact id.
        btnEditar.Enabled = m_compra.idReferenciaContacto > 0

        Me.Text = m_compra.titulo(nuevo_registro)
        Icon = My.Resources.compras
        inicializado = True

    End Sub

    Private Sub aplicarPermisos()
        Size = New Size(770, 685) 'Size de formulario de facturas de compra, ahora que se ocultan cosas se le debe cambiar antes de validar permisos
        permisos = Sesion.permitidos()
        ' Without the PartidasContables task, both accounting groups are taken out of flpDerecha,
        ' so the flow panel closes up around them.
        If Not permisos.tareaPermitida(Tarea.Tareas.PartidasContables) Then
            flpDerecha.Controls.Remove(grPartida)
            flpDerecha.Controls.Remove(grTotalesPartida)
        End If
    End Sub
#End Region

#Region "Métodos"
    ''' <summary>
    ''' Starts a blank expense from the first entry of each combo, with the server date for emission
    ''' and operation, the first valid IVA period for that date, and zero amounts.
    ''' actualizarLibroSegunDoc is called after tipo_documento is set because it reads
    ''' m_compra.lleva_iva. The period list is rebuilt from fecha_emision before fecha_contable is
    ''' read from it.
    ''' </summary>
    Private Sub inicializar()
        cbbDoc.SelectedIndex = 0
        cbbVence.SelectedIndex = 0
        cbbLibroIva.SelectedIndex = 0
        m_compra = New Compra(Integer.MinValue)
        With m_compra
            .es_compra = False
            .vence = cbbVence.SelectedValue
            .tipo_documento = cbbDoc.SelectedValue
            actualizarLibroSegunDoc()
            .fecha_emision = Servidor.fecha()
            actualizarPeriodosIVAsegunEmision()
            .fecha_contable = cbbPeriodoIva.SelectedValue
            .fecha_operacion = .fecha_emision
            txtEmision.set_fecha(.fecha_emision)
            .usuario = ConnString.usuario
            .egreso = cbbCategoria.SelectedValue
            .nit = txtNit.Text
            .nombre = txtNombre.Text
            .direccion = txtDireccion.Text
            .telefono = txtTelefono.Text
            .monto = 0
            txtMonto.set_numero(.monto)
            .empresa = Sesion.empresa.id
            .bienes = 0
            .servicios = 0
            .combustible = 0
            .exento = 0
            txtBienes.set_numero(0)
            txtServicios.set_numero(0)
            txtCombustible.set_numero(0)
            txtExento.set_numero(0)
        End With
        nit_modificado = False
        lblIVA.moneda = 0
        txtNumero.Clear()
        txtDescripcion.Clear()
        lblProveedor.Text = String.Empty
        nuevo_registro = True
        Me.Text = "< nuevo egreso >"
    End Sub
    ''' <summary>
    ''' Resets the form for another document from the same party. It keeps the supplier id, IVA
    ''' period, book and rate, the typed NIT, name, address and phone, and the emission date. It
    ''' clears serie, number, description, amounts and estimated payment. inicializado is dropped
    ''' meanwhile, so clearing controls does not write into the record being replaced.
    ''' </summary>
    Private Sub nuevo()
        txtSerie.Clear()
        txtNumero.Clear()
        txtDescripcion.Clear()
        inicializado = False
        ' Read before m_compra is replaced, because the new Compra is built only from the id.
        Dim idProveedor = m_compra.idReferenciaContacto
        Dim periodo = m_compra.fecha_contable
        Dim libro = m_compra.libro_iva
        Dim ivaActual = m_compra.iva
        m_compra = New Compra(Integer.MinValue)
        With m_compra
            .es_compra = False
            .tipo_documento = cbbDoc.SelectedValue
            .vence = cbbVence.SelectedValue
            .fecha_emision = txtEmision.Fecha
            .fecha_contable = periodo
            ' Unlike inicializar, the operation date here is the server date, not the emission
            ' date.
            .fecha_operacion = Servidor.fecha()
            .usuario = ConnString.usuario
            .egreso = Utilidades.nz_integer(cbbCategoria.SelectedValue)
            .iva = ivaActual
            .libro_iva = libro
            .nit = txtNit.Text
            .nombre = txtNombre.Text
            .direccion = txtDireccion.Text
            .telefono = txtTelefono.Text
            txtMonto.set_numero(0)
            .monto = 0
            lblTotal.moneda = .monto
            .idReferenciaContacto = idProveedor
            txtFechaEstimadaPago.Clear()
            .pago_estimado = Date.MinValue
            .empresa = Sesion.empresa.id
            .bodega = 0
            .bienes = 0
            txtBienes.set_numero(.bienes)
            .exento = 0
            txtExento.set_numero(.exento)
            .servicios = 0
            txtServicios.set_numero(.servicios)
            .combustible = 0
            txtCombustible.set_numero(.combustible)
        End With
        actualizarTotal()
        actualizarTotalesPartida()
        txtSerie.Focus()
        ' Buttons that need a stored record stay disabled until guardar enables them after the
        ' next successful save.
        btnLineas.Enabled = False
        btnImagen.Enabled = False
        btnLineasPartida.Enabled = False
        btnVer.Enabled = False
        btnImprimir.Enabled = False
        nuevo_registro = True
        nit_modificado = False
        inicializado = True
    End Sub

    ''' <summary>
    ''' Loads the stored record by id and copies it into the controls. It runs from the constructor
    ''' before inicializado is set, so the change events these assignments raise do not write back
    ''' into m_compra.
    ''' </summary>
    Private Sub cargar_datos()
        m_compra = New Compra(id)

        With m_compra
            txtNit.Text = .nit
            txtNombre.Text = .nombre
            txtDireccion.Text = .direccion
            txtTelefono.Text = .telefono
            cbbDoc.SelectedValue = .tipo_documento
            ' The IVA book and the four breakdown boxes are enabled only when the loaded document
            ' carries IVA.
            cbbLibroIva.Enabled = m_compra.lleva_iva
            txtBienes.Enabled = cbbLibroIva.Enabled
            txtServicios.Enabled = cbbLibroIva.Enabled
            txtCombustible.Enabled = cbbLibroIva.Enabled
            txtExento.Enabled = cbbLibroIva.Enabled

            cbbLibroIva.SelectedValue = .libro_iva
            txtSerie.Text = .serie
            txtNumero.Text = .numero
            txtEmision.Text = .fecha_emision.ToString("dd/MM/yyyy")
            ' The period list depends on the emission date, so it is rebuilt before the stored
            ' fecha_contable is selected in it.
            actualizarPeriodosIVAsegunEmision()
            cbbPeriodoIva.SelectedValue = m_compra.fecha_contable
            cbbVence.SelectedValue = .vence
            txtFechaEstimadaPago.set_fecha(.pago_estimado)
            cbbCategoria.SelectedValue = .egreso
            txtMonto.Text = .monto.ToString(Constantes.FMoneda)
            lblMonto.moneda = .monto
            txtDescripcion.Text = .concepto
            lblProveedor.Text = (New Contacto(.idReferenciaContacto)).nombre_completo
            txtBienes.set_numero(.bienes)
            txtServicios.set_numero(.servicios)
            txtCombustible.set_numero(.combustible)
            txtExento.set_numero(.exento)
            lblTotalLineas.numero = m_compra.total_lineas_proyectos()
            lblTotal.moneda = m_compra.monto
            lblIVA.moneda = .total_iva()
            ' With split IVA, monto is the sum of the parts and cannot be typed; otherwise it is
            ' editable and the IVA book follows lleva_iva.
            If .ivaDividido Then
                txtMonto.ReadOnly = True
                cbbLibroIva.Enabled = False
                txtMonto.set_numero(.monto)
            Else
                txtMonto.ReadOnly = False
                cbbLibroIva.Enabled = .lleva_iva
            End If
        End With
        btnLineas.Enabled = True
        btnLineasPartida.Enabled = True
        btnImagen.Enabled = True
        btnVer.Enabled = True
        btnImprimir.Enabled = True
    End Sub

    ''' <summary>
    ''' Binds the four lookup combos. cbbVence's value is a day count, which validar treats as
    ''' credit when above zero. cbbPeriodoIva is bound in actualizarPeriodosIVAsegunEmision instead,
    ''' because its items depend on the emission date.
    ''' </summary>
    Private Sub cargar_cbbs()
        Dim dw As New DataView(Vencimiento.lista())
        With cbbVence
            .DataSource = dw
            .DisplayMember = "nombre"
            .ValueMember = "dias"
        End With

        dw = New DataView(Egreso.lista_todas())
        With cbbCategoria
            .DataSource = dw
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        dw = New DataView(TipoDocumento.lista_compras())
        With cbbDoc
            .DataSource = dw
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
        With cbbLibroIva
            .DataSource = LibroIva.lista_compras()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

    End Sub

    ''' <summary>
    ''' cargar_datos and nuevo also write monto into lblTotal, but this method runs after them in
    ''' the constructor and in nuevo, so the label ends up showing saldo.
    ''' </summary>
    Private Sub actualizarTotalesPartida()
        lblDebe.moneda = m_compra.total_debe
        lblHaber.moneda = m_compra.total_haber
        lblTotal.moneda = m_compra.saldo
        lblTotalLineasPartida.numero = m_compra.cantidad_lineas
    End Sub

    ''' <summary>
    ''' Guarded by btnLineas.Enabled, so the F1 shortcut obeys the same rule as the button; an open
    ''' window is brought forward rather than opening a second one.
    ''' </summary>
    Private Sub ver_lineas()
        If btnLineas.Enabled Then
            If Not Utilidades.se_puede_abrir(f_lineas) Then f_lineas = New RepartirEnProyectos(m_compra, True)
            f_lineas.Show()
            f_lineas.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Checks the permission as well as the button, because the F2 shortcut reaches here even when
    ''' the partida groups were removed from the layout.
    ''' </summary>
    Private Sub ver_lineas_poliza()
        If permisos.tareaPermitida(Tarea.Tareas.PartidasContables) Then
            If btnLineasPartida.Enabled Then
                If Not Utilidades.se_puede_abrir(f_lineas_poliza) Then f_lineas_poliza = New EditarLineasPoliza(m_compra)
                f_lineas_poliza.Show()
                f_lineas_poliza.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Once the form is initialised, setting these boxes fires their TextChanged handlers, which
    ''' copy the values into m_compra and set nit_modificado. Resetting nit_modificado afterwards
    ''' stops txtNit_Validating from looking the NIT up again and clearing the fields just filled.
    ''' The phone box is not touched.
    ''' </summary>
    Private Sub actualizar_nit()
        If m_compra.idReferenciaContacto <> Integer.MinValue Then
            With New Contacto(m_compra.idReferenciaContacto)
                txtNit.Text = .nit
                txtNombre.Text = .nombre_factura
                txtDireccion.Text = .direccion_factura
            End With
            nit_modificado = False
        End If
    End Sub
    ''' <summary>
    ''' Must run after tipo_documento changes. With IVA, the first book is selected and the session
    ''' rate applied; without IVA, the rate becomes 0, the book Ninguno, and the breakdown boxes are
    ''' disabled.
    ''' </summary>
    Private Sub actualizarLibroSegunDoc()
        cbbLibroIva.Enabled = m_compra.lleva_iva
        txtBienes.Enabled = cbbLibroIva.Enabled
        txtServicios.Enabled = cbbLibroIva.Enabled
        txtCombustible.Enabled = cbbLibroIva.Enabled
        txtExento.Enabled = cbbLibroIva.Enabled
        If m_compra.lleva_iva Then
            cbbLibroIva.SelectedIndex = 0
            m_compra.iva = Sesion.iva
            m_compra.libro_iva = cbbLibroIva.SelectedValue
        Else
            m_compra.iva = 0
            m_compra.libro_iva = LibroIva.Tipos.Ninguno
        End If
    End Sub
    ''' <summary>
    ''' Rebinding replaces the whole list, so callers that need a particular period select it
    ''' afterwards, as cargar_datos and inicializar do.
    ''' </summary>
    Private Sub actualizarPeriodosIVAsegunEmision()
        With cbbPeriodoIva
            .DataSource = LibroIva.periodos_validos(m_compra.fecha_emision)
            .DisplayMember = "nombre"
            .ValueMember = "fecha"
        End With
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, which shows a message and focuses
    ''' the field at fault. Only a monto of exactly zero is rejected. The credit rule applies when
    ''' the due term is above zero days, the contact id is zero or less (Integer.MinValue included),
    ''' and the general parameter asks for a supplier on credit purchases.
    ''' </summary>
    Private Function validar() As Boolean
        If String.IsNullOrEmpty(m_compra.nit) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nit"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNit.Focus()
            Return False
        ElseIf String.IsNullOrEmpty(m_compra.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
            Return False
        ElseIf String.IsNullOrEmpty(m_compra.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return False
        ElseIf m_compra.fecha_emision = Date.MinValue Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Return False
        ElseIf m_compra.monto = 0 Then
            MessageBox.Show(String.Format(My.Resources.DebeSerMayorIgualA, "el monto", "Q0.00"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtMonto.Focus()
            Return False
        Else
            Dim parametros As New ParametroGeneral
            If m_compra.vence > 0 And m_compra.idReferenciaContacto <= 0 And parametros.requerir_proveedor_en_compras_credito Then
                MessageBox.Show("Los gastos al crédito requieren un proveedor.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                btnBuscar.Focus()
                Return False
            End If
            Return True
        End If
    End Function
    ''' <summary>
    ''' With split IVA, monto is rebuilt from goods, services and fuel, and exento is left out: 100
    ''' + 50 + 25 gives 175 even when exento is 30. Otherwise monto is taken from the typed amount.
    ''' Both labels are refreshed in either case.
    ''' </summary>
    Private Sub actualizarTotal()
        With m_compra
            If .ivaDividido Then
                .monto = .bienes + .servicios + .combustible
                txtMonto.ReadOnly = True
                cbbLibroIva.Enabled = False
                txtMonto.set_numero(.monto)
            Else
                txtMonto.ReadOnly = False
                cbbLibroIva.Enabled = True
                .monto = txtMonto.Numero
            End If
            lblMonto.moneda = m_compra.monto
            lblIVA.moneda = m_compra.total_iva()
        End With
    End Sub
    ''' <summary>
    ''' guardado starts False and turns True only after the database call succeeds, so a failed
    ''' validation or a caught exception keeps btnGuardarNuevo from resetting the form.
    ''' </summary>
    Protected Overrides Sub guardar()
        guardado = False

        If validar() Then
            Try
                If nuevo_registro Then
                    m_compra.insert()
                    nuevo_registro = False
                    ' The new id is kept so that later saves take the update branch.
                    id = m_compra.id
                Else
                    m_compra.update(False, False)
                    ' An open project split window gets its pending total refreshed to match the
                    ' updated monto.
                    If Utilidades.se_puede_abrir(f_lineas) Then f_lineas.lblTotal.moneda = m_compra.por_asignar_a_proyectos
                End If
                guardado = True
                ' Tells listeners of this form which record was saved.
                OnActualizado(m_compra.id)
                btnImprimir.Enabled = True
                btnLineasPartida.Enabled = True
                btnImagen.Enabled = True
                btnVer.Enabled = True
                reset(btnLineas)
                Me.Text = m_compra.titulo(nuevo_registro)
                ' After a change to a document that already has accounting lines, the user is
                ' offered the partida for review; ver_lineas_poliza still applies its own
                ' permission check.
                If m_compra.cantidad_lineas > 0 And modificado Then
                    If System.Windows.Forms.DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                        ver_lineas_poliza()
                    End If
                End If
                ' Offered when more has been split across projects than the document now totals,
                ' for example 500 assigned against a monto lowered to 400.
                If m_compra.total_asignado_a_proyectos > m_compra.monto Then
                    If System.Windows.Forms.DialogResult.Yes = MessageBox.Show("El monto del documento es menor que lo repartido en proyectos ¿desea revisar lo repartido?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                        ver_lineas()
                    End If
                End If
            Catch ex As MesCerradoException
                ' Closed-month and data-layer errors are shown as a warning; any other exception
                ' is not caught here.
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try

        End If
    End Sub

#End Region

#Region "Eventos"

    ''' <summary>
    ''' Ctrl+P previews the report when printing is enabled. Whichever of the form's two KeyDown
    ''' handlers runs first sets e.Handled, and the Not e.Handled check keeps the other from opening
    ''' a second preview.
    ''' </summary>
    Private Sub EditarGasto_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.P And e.Control And Not e.Handled Then
            e.Handled = True
            If btnImprimir.Enabled Then ver_reporte()
        End If
    End Sub

    ''' <summary>
    ''' The text handlers copy into m_compra only after initialisation; editing the NIT also marks
    ''' it for lookup on validation.
    ''' </summary>
    Private Sub txtNit_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNit.TextChanged
        If inicializado Then
            m_compra.nit = txtNit.Text
            nit_modificado = True
        End If
    End Sub
    Private Sub txtNombre_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m_compra.nombre = txtNombre.Text
        End If
    End Sub
    Private Sub txtDireccion_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDireccion.TextChanged
        If inicializado Then
            m_compra.direccion = txtDireccion.Text
        End If
    End Sub
    Private Sub txtTelefono_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtTelefono.TextChanged
        If inicializado Then
            m_compra.telefono = txtTelefono.Text
        End If
    End Sub
    Private Sub txtNumero_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_compra.numero = txtNumero.Text
            ' The window title is recomputed from the record on each change of the number.
            Me.Text = m_compra.titulo(nuevo_registro)
        End If
    End Sub
    ''' <summary>
    ''' The emission date is taken on Validated rather than on every keystroke, and the valid IVA
    ''' periods are rebuilt for the new date.
    ''' </summary>
    Private Sub txtEmision_Validated(sender As System.Object, e As System.EventArgs) Handles txtEmision.Validated
        If inicializado Then
            m_compra.fecha_emision = txtEmision.Fecha
            actualizarPeriodosIVAsegunEmision()
        End If
    End Sub

    Private Sub cbbVence_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbVence.SelectedIndexChanged
        If inicializado Then
            m_compra.vence = cbbVence.SelectedValue
        End If
    End Sub

    Private Sub cbbCategoria_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbCategoria.SelectedIndexChanged
        If inicializado Then
            m_compra.egreso = cbbCategoria.SelectedValue
        End If
    End Sub


    ''' <summary>
    ''' Only the typed amount is stored here; with split IVA, actualizarTotal later overwrites monto
    ''' from the parts.
    ''' </summary>
    Private Sub txtMonto_Validated(sender As System.Object, e As System.EventArgs) Handles txtMonto.Validated
        If inicializado Then
            m_compra.monto = txtMonto.Numero()
            lblMonto.moneda = m_compra.monto
            lblIVA.moneda = m_compra.total_iva()
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m_compra.concepto = txtDescripcion.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Runs only after the NIT was edited. Name, address and phone are cleared first, then filled
    ''' from the stored NIT if one exists; for documents with IVA, the book comes from ultimo_libro,
    ''' given the current one. Focus goes to the document type when the NIT is found, or to the name
    ''' for manual entry.
    ''' </summary>
    Private Sub txtNit_Validating(sender As Object, e As CancelEventArgs) Handles txtNit.Validating
        If nit_modificado Then
            With New Nit(txtNit.Text)
                txtDireccion.Clear()
                txtNombre.Clear()
                txtTelefono.Clear()
                If .existe Then
                    txtNombre.Text = .nombre
                    txtDireccion.Text = .direccion
                    txtTelefono.Text = .telefono
                    If m_compra.lleva_iva Then
                        m_compra.libro_iva = .ultimo_libro(m_compra.libro_iva)
                        cbbLibroIva.SelectedValue = m_compra.libro_iva
                    End If
                    nit_modificado = False
                    cbbDoc.Focus()
                Else
                    nit_modificado = False
                    txtNombre.Focus()
                End If

            End With
        End If
    End Sub
    ''' <summary>
    ''' The IVA book, rate and breakdown boxes are reset from lleva_iva for the new type before the
    ''' IVA label is recomputed.
    ''' </summary>
    Private Sub cbbDoc_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbDoc.SelectedIndexChanged
        If inicializado Then
            m_compra.tipo_documento = cbbDoc.SelectedValue
            actualizarLibroSegunDoc()
            lblIVA.moneda = m_compra.total_iva()
        End If
    End Sub

    Private Sub btnLineas_Click(sender As System.Object, e As System.EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub
    ''' <summary>
    ''' Closes each child window this form opened, so none outlives the record it edits.
    ''' </summary>
    Private Sub EditarGasto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_lineas)
        Utilidades.cerrar_si_se_puede(f_lineas_poliza)
        Utilidades.cerrar_si_se_puede(f_proveedor)
        Utilidades.cerrar_si_se_puede(f_proveedores)
        Utilidades.cerrar_si_se_puede(f_imagen)
    End Sub

    ''' <summary>
    ''' F1 and F2 open the project split and the accounting lines; the Ctrl+P branch yields to the
    ''' other KeyDown handler through e.Handled.
    ''' </summary>
    Private Sub EditarEgreso_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            ver_lineas()
        End If
        If e.KeyCode = Keys.F2 Then
            ver_lineas_poliza()
        End If
        If e.KeyCode = Keys.P And e.Control And Not e.Handled Then
            e.Handled = True
            If btnImprimir.Enabled Then ver_reporte()
        End If
    End Sub


    Private Sub btnLineasPartida_Click(sender As Object, e As EventArgs) Handles btnLineasPartida.Click
        ver_lineas_poliza()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' The chosen contact comes back through the window's Actualizado event into
        ' proveedor_actualizado.
        If Not Utilidades.se_puede_abrir(f_proveedores) Then f_proveedores = New Contactos(True, Contactos.tipoContacto.Proveedores)
        f_proveedores.Show()
        f_proveedores.Focus()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If m_compra.idReferenciaContacto <> Integer.MinValue Then
            If Not Utilidades.se_puede_abrir(f_proveedor) Then f_proveedor = New EditarContacto(m_compra.idReferenciaContacto, "")
            f_proveedor.Show()
            f_proveedor.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Unlinking the supplier leaves the NIT and party text as typed; modificado is set, and
    ''' guardar reads it when deciding whether to offer the partida review.
    ''' </summary>
    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        m_compra.idReferenciaContacto = Integer.MinValue
        lblProveedor.Text = String.Empty
        btnEditar.Enabled = False
        modificado = True
    End Sub

    ''' <summary>
    ''' Choosing a book recomputes the IVA on the record before the label reads it.
    ''' </summary>
    Private Sub cbbLibroIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbLibroIva.SelectedIndexChanged
        If inicializado Then
            m_compra.libro_iva = cbbLibroIva.SelectedValue
            m_compra.calcular_iva()
            lblIVA.moneda = m_compra.total_iva()
        End If
    End Sub

    Private Sub cbbPeriodoIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbPeriodoIva.SelectedIndexChanged
        If inicializado Then
            m_compra.fecha_contable = cbbPeriodoIva.SelectedValue
        End If
    End Sub

    Private Sub txtSerie_TextChanged(sender As Object, e As EventArgs) Handles txtSerie.TextChanged
        If inicializado Then
            m_compra.serie = txtSerie.Text
        End If
    End Sub

    Private Sub btnImagen_Click(sender As Object, e As EventArgs) Handles btnImagen.Click
        ' The image picker is opened for PDF files of this record.
        If Not Utilidades.se_puede_abrir(f_imagen) Then f_imagen = New SeleccionarImagen(m_compra, SeleccionarImagen.tipoImagen.PDF)
        f_imagen.Show()
        f_imagen.Focus()
    End Sub

    Private Sub btnVer_Click(sender As Object, e As EventArgs) Handles btnVer.Click
        ' If no stored file is found, the picker opens instead so one can be attached.
        Try
            Sesion.verImagen(m_compra)
        Catch ex As FileNotFoundException
            If Not Utilidades.se_puede_abrir(f_imagen) Then f_imagen = New SeleccionarImagen(m_compra, SeleccionarImagen.tipoImagen.PDF)
            f_imagen.Show()
            f_imagen.Focus()
        End Try
    End Sub

    Private Sub txtFechaEstimadaPago_Validated(sender As Object, e As EventArgs) Handles txtFechaEstimadaPago.Validated
        If inicializado Then
            m_compra.pago_estimado = txtFechaEstimadaPago.Fecha
        End If
    End Sub

    Private Sub txtbienes_Validated(sender As Object, e As EventArgs) Handles txtBienes.Validated
        If inicializado Then
            ' Each breakdown box stores its part, then recomputes monto and the labels through
            ' actualizarTotal.
            m_compra.bienes = txtBienes.Numero
            actualizarTotal()
        End If
    End Sub

    Private Sub txtservicios_Validated(sender As Object, e As EventArgs) Handles txtServicios.Validated
        If inicializado Then
            m_compra.servicios = txtServicios.Numero
            actualizarTotal()
        End If
    End Sub

    Private Sub txtcombustible_Validated(sender As Object, e As EventArgs) Handles txtCombustible.Validated
        If inicializado Then
            m_compra.combustible = txtCombustible.Numero
            actualizarTotal()
        End If
    End Sub

    Private Sub txtexento_Validated(sender As Object, e As EventArgs) Handles txtExento.Validated
        If inicializado Then
            m_compra.exento = txtExento.Numero
            lblIVA.moneda = m_compra.total_iva
            actualizarTotal()
        End If
    End Sub


    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ver_reporte()
    End Sub

    Private Sub btnGuardarNuevo_Click(sender As Object, e As EventArgs) Handles btnGuardarNuevo.Click
        ' Only a successful save resets the form for the next document; on failure the entered
        ' data stays.
        guardar()
        If guardado Then nuevo()
    End Sub


#End Region

#Region "Impresión"
    Dim WithEvents ImpresionGasto As New PerpetuumSoft.Reporting.Components.InlineReportSlot

    ''' <summary>
    ''' Prepares the report from m_compra.impresion using the gastos format. The preview opens in
    ''' ImpresionCompra_RenderCompleted once rendering finishes. Any failure is shown and the cursor
    ''' is restored.
    ''' </summary>
    Private Sub ver_reporte()
        Cursor = Cursors.WaitCursor
        Try

            Formato.preparar(ReportManager1, ImpresionGasto, m_compra.impresion, "gastos")

            ImpresionGasto.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub ImpresionCompra_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionGasto.GetReportParameter


    End Sub

    Private Sub ImpresionCompra_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionGasto.RenderCompleted
        Dim preview As New PreviewReport(ImpresionGasto)

        preview.Icon = My.Resources.reportes
        ' The viewer's Export action is routed to exportar_excel.
        AddHandler preview.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        preview.Show(Me)
    End Sub
    Private Sub exportar_excel(sender As Object, e As ExecutingEventArgs)
        ' Marking the action handled suppresses the viewer's own export; the Datos source is
        ' exported through the session helper instead.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Gasto")
    End Sub

#End Region
    ''' <summary>
    ''' Accounting lines changed in the child window, so debit, credit, balance and line count are
    ''' read again.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas_poliza.Actualizado
        actualizarTotalesPartida()
    End Sub

    Private Sub actualizar_lineas() Handles f_lineas.Actualizado
        lblTotalLineas.numero = m_compra.total_lineas_proyectos()
    End Sub

    ''' <summary>
    ''' Receives the contact id from either the edit window or the list window, links it to the
    ''' record, and copies its NIT and invoice name and address through actualizar_nit.
    ''' </summary>
    Private Sub proveedor_actualizado(id As Object) Handles f_proveedor.Actualizado, f_proveedores.Actualizado
        lblProveedor.Text = (New Contacto(id)).nombre_completo
        m_compra.idReferenciaContacto = id
        actualizar_nit()
        btnEditar.Enabled = m_compra.idReferenciaContacto > Integer.MinValue
        modificado = True
    End Sub

End Class
End Namespace
