' Edits one purchase document in a Windows Forms window and keeps an in-memory Compra in step with
' the controls. The constructor loads an existing purchase by id, or Load builds a new one, while
' combo boxes are bound first. Change and validation handlers copy each edit into m_compra only
' once inicializado is True. guardar validates, then inserts or updates. Child windows for detail
' lines, the accounting entry, associated expenses and suppliers are opened on demand and kept in
' WithEvents fields, and their Actualizado events refresh the totals shown here. Printing builds
' an inline report and opens a preview with a custom export.
Imports DORSANIA.Dal.Pg

Namespace Gui
Public Class EditarCompra
    Inherits FormEdicion
    ''' <summary>
    ''' The purchase being edited, shared by every handler and passed by reference to each child
    ''' editor. For a new record it stays Nothing until Load calls inicializar.
    ''' </summary>
    Private m_compra As Compra
    ''' <summary>
    ''' Set when the NIT text is edited, so txtNit_Validating looks the NIT up only after a real
    ''' edit and not after code fills the box.
    ''' </summary>
    Private nit_modificado As Boolean
    ''' <summary>
    ''' Set only when guardar finishes an insert or update, so btnGuardarNuevo_Click starts a new
    ''' purchase only after a successful save.
    ''' </summary>
    Private guardado As Boolean

    ''' <summary>
    ''' Integer.MinValue as the id marks a new record. Any other id loads that purchase here, so
    ''' cargar_datos can fill the controls from it during Load.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New()
        InitializeComponent()

        Me.id = id
        nuevo_registro = (id = Integer.MinValue)
        If nuevo_registro = False Then
            m_compra = New Compra(id)
        End If

        txtServicios.Formato = Constantes.FMoneda
        txtExento.Formato = Constantes.FMoneda

        aplicar_permisos()

        ' When warehouses are picked per detail line, the header warehouse selector is hidden.
        ' ver_lineas checks the same parameter to open the surtir variant of the line editor.
        If Sesion.parametros.surtir_bodegas_en_detalle_compras Then
            cbbBodega.Hide()
            labelBodega.Hide()
        End If

        Icon = My.Resources.Resources.compras
    End Sub

    Private Sub EditarCompra_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Combos are bound before inicializar or cargar_datos, because both set SelectedValue or
        ' SelectedIndex on them.
        cargar_cbbs()
        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If
        ' The window title comes from the purchase's default indexed member, given the new-record
        ' flag. guardar and txtNumero_TextChanged repeat this call so the title follows the
        ' record's state.
        Me.Text = m_compra(nuevo_registro)
        ' Set last so the change handlers raised while controls are filled during loading return
        ' early, instead of writing partial values into m_compra.
        inicializado = True
    End Sub
    Private Sub aplicar_permisos()
        ' When the user lacks the accounting-entry permission, the entry totals group is taken out
        ' of the right-hand panel. The F2 shortcut checks the same permission again.
        Me.Size = New Size(745, 690)
        If Permiso.permitido(Tarea.Tareas.PartidasContables) = False Then
            flpDerecha.Controls.Remove(grTotalesPartida)
        End If
    End Sub
    ''' <summary>
    ''' Sets the default selections while inicializado is still False, so their handlers do nothing.
    ''' The new Compra then copies those selections, with cash due days, warehouse 0 and the
    ''' inventory-purchase category.
    ''' </summary>
    Private Sub inicializar()
        cbbDoc.SelectedIndex = 0
        cbbVence.SelectedIndex = 0
        cbbBodega.SelectedValue = 0
        cbbCategoria.SelectedValue = Egreso.CompraInventario

        m_compra = New Compra
        With m_compra
            .es_compra = True
            .tipo_documento = cbbDoc.SelectedValue
            .vence = cbbVence.SelectedValue
            .fecha_emision = Servidor.fecha
            .egreso = Utilidades.nz_integer(cbbCategoria.SelectedValue)
            ' Whether VAT applies is derived from the chosen document type.
            .iva = TipoDocumento.iva(.tipo_documento)
            .nit = txtNit.Text
            .nombre = txtNombre.Text
            .direccion = txtDireccion.Text
            .telefono = txtTelefono.Text
            .monto = 0
            lblTotal.moneda = .monto
            lblProveedor.Text = String.Empty
            .empresa = Sesion.empresa.id
            .bodega = cbbBodega.SelectedValue
            .exento = 0
            txtExento.set_numero(.exento)
            .servicios = 0
            txtServicios.set_numero(.servicios)
        End With

        ' The period list depends on the emission date, so it is bound after that date is set. The
        ' first listed period becomes fecha_contable, and the first listed book becomes libro_iva.
        txtEmision.set_fecha(m_compra.fecha_emision)
        actualizar_periodos_iva()
        m_compra.fecha_contable = CDate(cbbPeriodoIva.SelectedValue)
        m_compra.libro_iva = cbbLibroIva.SelectedValue
        ' Runs last so the VAT controls' enabled state and the VAT book list match the default
        ' document type.
        actualizar_iva()

        txtNumero.Clear()
        txtDescripcion.Clear()

        nuevo_registro = True
        nit_modificado = False
    End Sub
    ''' <summary>
    ''' Starts a fresh purchase after save-and-new. It keeps the previous supplier, accounting
    ''' period, VAT book, VAT flag and category, and takes document type, due days, emission date
    ''' and the contact fields from the form as they stand.
    ''' </summary>
    Private Sub nuevo()
        txtSerie.Clear()
        txtNumero.Clear()
        txtDescripcion.Clear()

        ' Turned off while the model is replaced, and back on at the end, so handlers raised by
        ' the resets do not write into the new purchase.
        inicializado = False
        Dim id_proveedor = m_compra.idReferenciaContacto
        Dim fecha_contable = m_compra.fecha_contable
        Dim libro_iva = m_compra.libro_iva
        Dim iva = m_compra.iva
        Dim egreso = m_compra.egreso

        m_compra = New Compra

        With m_compra
            .es_compra = True
            .tipo_documento = cbbDoc.SelectedValue
            .vence = cbbVence.SelectedValue
            .fecha_emision = txtEmision.Fecha
            .fecha_contable = fecha_contable
            .fecha_operacion = Servidor.fecha
            .usuario = Sesion.usuario.usuario
            .egreso = -1
            .iva = iva
            .libro_iva = libro_iva
            ' The estimated payment date is reset to Date.MinValue in both the model and its date
            ' box.
            .pago_estimado = Date.MinValue
            txtFechaEstimadaPago.set_fecha(Date.MinValue)
            .nit = txtNit.Text
            .nombre = txtNombre.Text
            .direccion = txtDireccion.Text
            .telefono = txtTelefono.Text
            .egreso = egreso
            .monto = 0
            lblTotal.moneda = .monto
            .idReferenciaContacto = id_proveedor
            .empresa = Sesion.empresa.id
            .bodega = cbbBodega.SelectedValue
            .exento = 0
            txtExento.set_numero(.exento)
            .servicios = 0
            txtServicios.set_numero(.servicios)
        End With

        ' Refreshes both totals groups so they show the zeroed values of the empty purchase.
        actualizar_totales()
        actualizar_totales_partida()

        txtSerie.Focus()

        ' The child-window and print buttons stay disabled until guardar inserts the record and
        ' enables them again.
        btnImprimir.Enabled = False
        btnLineas.Enabled = False
        btnLineasPartida.Enabled = False
        btnVerGastos.Enabled = False
        nuevo_registro = True
        nit_modificado = False
        inicializado = True
    End Sub
    ''' <summary>
    ''' Copies the loaded purchase into the controls while inicializado is still False. Document
    ''' type is selected before the period list is rebuilt from the stored emission date, so the
    ''' stored fecha_contable can then be selected in it.
    ''' </summary>
    Private Sub cargar_datos()
        btnLineas.Enabled = True
        btnLineasPartida.Enabled = True
        btnVerGastos.Enabled = True

        With m_compra
            txtNit.Text = .nit
            txtNombre.Text = .nombre
            txtDireccion.Text = .direccion
            txtTelefono.Text = .telefono
            cbbDoc.SelectedValue = .tipo_documento
            cbbCategoria.SelectedValue = .egreso
            actualizar_periodos_iva()
            cbbPeriodoIva.SelectedValue = m_compra.fecha_contable
            ' An import document lists the import VAT books, as actualizar_iva binds them for its type.
            If .tipo_documento = TiposDocumento.PolizaImportacion Then cbbLibroIva.DataSource = LibroIva.importaciones
            cbbLibroIva.SelectedValue = m_compra.libro_iva
            txtSerie.Text = .serie
            txtNumero.Text = .numero
            txtEmision.set_fecha(.fecha_emision)
            cbbVence.SelectedValue = .vence
            txtFechaEstimadaPago.set_fecha(.pago_estimado)
            lblTotal.moneda = .monto
            txtDescripcion.Text = .concepto
            lblProveedor.Text = New Contacto(.idReferenciaContacto).nombre_completo
            cbbBodega.SelectedValue = .bodega
            txtServicios.set_numero(.servicios)
            txtExento.set_numero(.exento)
        End With

        ' Applies the same enable rule as actualizar_iva without calling it. actualizar_iva would
        ' reselect the first VAT book and recompute iva from the type, losing the stored choice on
        ' screen.
        cbbLibroIva.Enabled = m_compra.lleva_iva
        txtServicios.Enabled = cbbLibroIva.Enabled
        txtExento.Enabled = cbbLibroIva.Enabled
        ' A stored small-taxpayer book locks and zeroes services and exempt amounts here too.
        actualizar_libro()

        actualizar_totales()
        actualizar_totales_partida()
        btnImprimir.Enabled = True
    End Sub
    ''' <summary>
    ''' Every combo displays nombre. cbbVence values are day counts stored in vence, so 0 means cash
    ''' and any positive value means credit. comprobar_datos and the report parameter rely on that.
    ''' </summary>
    Private Sub cargar_cbbs()
        With cbbVence
            .DataSource = Vencimiento.lista()
            .DisplayMember = "nombre"
            .ValueMember = "dias"
        End With

        With cbbDoc
            .DataSource = TipoDocumento.lista_compras
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With cbbLibroIva
            .DataSource = LibroIva.lista_compras_inventario()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With cbbBodega
            .DataSource = Bodega.lista
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With cbbCategoria
            .DataSource = Egreso.lista_todas
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub
    ''' <summary>
    ''' Only reads members computed by Compra into labels. Callers must run calcular_iva or
    ''' actualizarMonto first when the amounts have changed.
    ''' </summary>
    Private Sub actualizar_totales()
        With m_compra
            lblBienes.moneda = .bienes
            lblCombustible.moneda = .combustible
            lblImportaciones.moneda = .importaciones

            lblTotalLineas.numero = .totalLineas
            lblTotal.moneda = .total
            lblIva.moneda = .total_iva()
            lblSubtotal.moneda = .monto_neto

            labelGastosAsociados.numero = .cantidad_lineas_gastos_asociados
            labelTotalGastosAsociados.moneda = .total_gastos_asociados
        End With
    End Sub
    ''' <summary>
    ''' Shows debit, credit and balance totals of the purchase's accounting entry and how many entry
    ''' lines it has.
    ''' </summary>
    Private Sub actualizar_totales_partida()
        lblDebe.moneda = m_compra.total_debe
        lblHaber.moneda = m_compra.total_haber
        lblSaldo.moneda = m_compra.saldo
        lblLineasPartida.numero = m_compra.cantidad_lineas
    End Sub
    ''' <summary>
    ''' Reuses the open line editor when se_puede_abrir allows it; otherwise it creates one bound to
    ''' m_compra. The editor type depends on the per-line warehouse parameter, and both fields share
    ''' one Cerrado handler.
    ''' </summary>
    Private Sub ver_lineas()
        Cursor = Cursors.WaitCursor
        If Sesion.parametros.surtir_bodegas_en_detalle_compras Then
            If Utilidades.se_puede_abrir(f_lineas_surtir) = False Then
                f_lineas_surtir = New EditarLineasCompraSurtir(m_compra)
            End If
            f_lineas_surtir.Show()
        Else
            If Utilidades.se_puede_abrir(f_lineas) = False Then
                f_lineas = New EditarLineasCompra(m_compra)
            End If

            f_lineas.Show()
        End If
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Opens the accounting-entry editor for this purchase. Its Actualizado event refreshes only
    ''' the entry totals, through actualizar_poliza.
    ''' </summary>
    Private Sub ver_lineas_partida()
        If Utilidades.se_puede_abrir(f_partida) = False Then
            f_partida = New EditarLineasPoliza(m_compra)
        End If
        f_partida.Show()
        f_partida.Focus()
    End Sub
    ''' <summary>
    ''' Associated-expense edits report back through actualizar, the same handler used by the line
    ''' editors.
    ''' </summary>
    Private Sub ver_gastos_asociados()
        If Utilidades.se_puede_abrir(f_gastos) = False Then
            f_gastos = New EditarCompraGastosAsociados(m_compra)
        End If
        f_gastos.Show()
        f_gastos.Focus()
    End Sub
    ''' <summary>
    ''' After a supplier is chosen, copies its NIT, invoice name and invoice address into the boxes,
    ''' and their change handlers store them in m_compra. nit_modificado is cleared afterwards
    ''' because setting txtNit sets it, and this stops the NIT lookup from overwriting the
    ''' supplier's data.
    ''' </summary>
    Private Sub actualizar_nit()
        If m_compra.idReferenciaContacto = Integer.MinValue Then
            Exit Sub
        End If

        Dim c = New Contacto(m_compra.idReferenciaContacto)
        txtNit.Text = c.nit
        txtNombre.Text = c.nombre_factura
        txtDireccion.Text = c.direccion_factura
        nit_modificado = False
    End Sub
    ''' <summary>
    ''' Recomputes iva from the document type. When VAT applies, it binds the import book list for
    ''' an import document or the inventory purchase list otherwise, and selects the first entry.
    ''' Without VAT, the book becomes Ninguno.
    ''' </summary>
    Protected Sub actualizar_iva()
        cbbLibroIva.Enabled = m_compra.lleva_iva
        txtServicios.Enabled = cbbLibroIva.Enabled
        txtExento.Enabled = cbbLibroIva.Enabled

        m_compra.iva = TipoDocumento.iva(m_compra.tipo_documento)
        If m_compra.lleva_iva Then
            If m_compra.tipo_documento = TiposDocumento.PolizaImportacion Then
                With cbbLibroIva
                    .DataSource = LibroIva.importaciones
                    .DisplayMember = "nombre"
                    .ValueMember = "id"
                End With

            Else
                With cbbLibroIva
                    .DataSource = LibroIva.lista_compras_inventario()
                    .DisplayMember = "nombre"
                    .ValueMember = "id"
                End With

            End If

            cbbLibroIva.SelectedIndex = 0
        Else
            m_compra.libro_iva = LibroIva.Tipos.Ninguno
        End If
    End Sub
    ''' <summary>
    ''' Lists the accounting periods valid for the current emission date. Their values are dates,
    ''' stored as fecha_contable by cbbPeriodoIva_SelectedIndexChanged.
    ''' </summary>
    Private Sub actualizar_periodos_iva()
        With cbbPeriodoIva
            .DataSource = LibroIva.periodos_validos(m_compra.fecha_emision)
            .DisplayMember = "nombre"
            .ValueMember = "fecha"
        End With
    End Sub
    ''' <summary>
    ''' The small-taxpayer book allows no services or exempt amounts, so both boxes become read-only
    ''' and both amounts are zeroed in the form and the model. Any other book unlocks the boxes.
    ''' </summary>
    Private Sub actualizar_libro()
        If m_compra.libro_iva = LibroIva.Tipos.PequenoContribuyente Then
            txtServicios.ReadOnly = True
            txtExento.ReadOnly = True

            txtServicios.set_numero(0)
            txtExento.set_numero(0)

            m_compra.servicios = 0
            m_compra.exento = 0
        Else
            txtServicios.ReadOnly = False
            txtExento.ReadOnly = False
        End If
    End Sub
    ''' <summary>
    ''' Checks NIT, name, number and emission date in that order. The first empty field shows the
    ''' CampoVacio message with the field's name, takes the focus and stops the save.
    ''' </summary>
    Private Function comprobar_datos() As Boolean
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
        Else
            Dim parametro = New ParametroGeneral
            ' Credit rule: for example, 30 due days with no supplier id (zero, negative or
            ' Integer.MinValue) is rejected when the general parameter requires a supplier. A cash
            ' purchase with 0 days always passes this check.
            If (m_compra.vence > 0 And m_compra.idReferenciaContacto <= 0 And parametro.requerir_proveedor_en_compras_credito) Then
                MessageBox.Show("Las compras al crédito requieren un proveedor.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                btnBuscar.Focus()
                Return False
            End If
            Return True
        End If
    End Function
    ''' <summary>
    ''' Called by the save button and by save-and-new. guardado is cleared first so a failed check
    ''' or a caught exception leaves it False. New records get the user and the server time stamped,
    ''' then insert assigns the id that the form keeps.
    ''' </summary>
    Protected Overrides Sub guardar()
        guardado = False
        m_compra.es_compra = True
        If comprobar_datos() = False Then Exit Sub

        Try
            If nuevo_registro Then
                m_compra.usuario = Sesion.usuario.usuario
                m_compra.fecha_operacion = Servidor.fecha
                m_compra.insert()
                id = m_compra.id
            Else
                m_compra.update()
            End If
            guardado = True

            ' The amount is recomputed after saving and the totals are re-read, and then listeners
            ' are told about the id through OnActualizado.
            m_compra.actualizarMonto()
            actualizar_totales()

            OnActualizado(m_compra.id)
            reset(btnLineas)

            ' A first save enables the child-window buttons and opens the line editor at once.
            ' nuevo_registro is cleared only afterwards, so the title set next reflects a saved
            ' record.
            If nuevo_registro Then
                btnLineas.Enabled = True
                btnLineasPartida.Enabled = True
                btnImprimir.Enabled = True
                btnVerGastos.Enabled = True

                ver_lineas()
                nuevo_registro = False
            End If

            Me.Text = m_compra(nuevo_registro)

            ' When an accounting entry already has lines and the form was modified, the user is
            ' offered a review of the entry.
            If (m_compra.cantidad_lineas > 0 And modificado) Then
                If (DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", Application.ProductName, MessageBoxButtons.YesNo)) Then
                    ver_lineas_partida()
                End If
            End If
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As DORSANIA.Dal.LlaveDuplicadaException
            ' A duplicate key means the number already exists for this NIT and document type, so
            ' the number is selected for editing.
            MessageBox.Show("El número ya existe para el nit y tipo de documento seleccionados.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            txtNumero.SelectAll()
        Catch ex As DORSANIA.Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
    ''' <summary>
    ''' Like the other text handlers, it is ignored until the form is initialized. NIT edits also
    ''' raise nit_modificado for the lookup on validation.
    ''' </summary>
    Private Sub txtNit_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNit.TextChanged
        If inicializado = False Then Exit Sub
        m_compra.nit = txtNit.Text
        nit_modificado = True
    End Sub
    Private Sub txtNombre_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNombre.TextChanged
        If inicializado = False Then Exit Sub
        m_compra.nombre = txtNombre.Text
    End Sub
    Private Sub txtDireccion_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDireccion.TextChanged
        If inicializado = False Then Exit Sub
        m_compra.direccion = txtDireccion.Text
    End Sub
    Private Sub txtTelefono_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtTelefono.TextChanged
        If inicializado = False Then Exit Sub
        m_compra.telefono = txtTelefono.Text
    End Sub
    ''' <summary>
    ''' A new document type rebinds the VAT books. When VAT applies, the book now selected is stored
    ''' explicitly, and then VAT and totals are recalculated.
    ''' </summary>
    Private Sub cbbDoc_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbDoc.SelectedIndexChanged
        If inicializado = False Then Exit Sub
        m_compra.tipo_documento = cbbDoc.SelectedValue
        actualizar_iva()
        If m_compra.lleva_iva Then
            m_compra.libro_iva = CInt(cbbLibroIva.SelectedValue)
        End If

        m_compra.calcular_iva()
        actualizar_totales()
    End Sub
    Private Sub txtNumero_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtNumero.TextChanged
        If inicializado = False Then Exit Sub
        m_compra.numero = txtNumero.Text
        Me.Text = m_compra(nuevo_registro)
    End Sub
    ''' <summary>
    ''' Emission date is taken on Validated, not on each keystroke, and the valid accounting periods
    ''' are rebuilt for the new date.
    ''' </summary>
    Private Sub txtEmision_Validated(sender As System.Object, e As System.EventArgs) Handles txtEmision.Validated
        If inicializado = False Then Exit Sub
        m_compra.fecha_emision = txtEmision.Fecha

        actualizar_periodos_iva()
    End Sub
    Private Sub cbbVence_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbVence.SelectedIndexChanged
        If inicializado = False Then Exit Sub
        m_compra.vence = cbbVence.SelectedValue
    End Sub
    Private Sub txtDescripcion_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtDescripcion.TextChanged
        If inicializado = False Then Exit Sub
        m_compra.concepto = txtDescripcion.Text
    End Sub
    Private Sub btnGuardar_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
    ''' <summary>
    ''' Looks up a typed NIT once. Name, address and phone are cleared first, so an unknown NIT
    ''' leaves them empty and sends focus to the name. A known NIT fills them and, for VAT
    ''' documents, picks the book from ultimo_libro given the current book, then focuses the
    ''' document type.
    ''' </summary>
    Private Sub txtNit_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtNit.Validating
        If nit_modificado = False Then Exit Sub

        Dim n = New Nit(txtNit.Text)

        txtDireccion.Clear()
        txtNombre.Clear()
        txtTelefono.Clear()

        If n.existe Then
            nit_modificado = False
            txtNombre.Text = n.nombre
            txtDireccion.Text = n.direccion
            txtTelefono.Text = n.telefono
            If m_compra.lleva_iva Then
                m_compra.libro_iva = n.ultimo_libro(m_compra.libro_iva)
                cbbLibroIva.SelectedValue = m_compra.libro_iva
            End If

            cbbDoc.Focus()
        Else
            txtNombre.Focus()
            nit_modificado = False
        End If
    End Sub
    ''' <summary>
    ''' Closes any child window still open, since each one edits this form's purchase.
    ''' </summary>
    Private Sub EditarCompra_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_lineas)
        Utilidades.cerrar_si_se_puede(f_lineas_surtir)
        Utilidades.cerrar_si_se_puede(f_partida)
        Utilidades.cerrar_si_se_puede(f_proveedor)
        Utilidades.cerrar_si_se_puede(f_proveedores)
        Utilidades.cerrar_si_se_puede(f_gastos)
    End Sub
    Private Sub BtnLineas_Click(sender As Object, e As System.EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub
    ''' <summary>
    ''' F1 opens lines, F2 the entry (only with the permission), F4 associated expenses, and Ctrl+P
    ''' prints. F4 checks the entry button, which nuevo and cargar_datos enable or disable together
    ''' with the expenses button.
    ''' </summary>
    Private Sub EditarCompra_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 And btnLineas.Enabled Then
            ver_lineas()
        End If

        If e.KeyCode = Keys.F2 And btnLineasPartida.Enabled Then
            If Permiso.permitido(Tarea.Tareas.PartidasContables) Then
                ver_lineas_partida()
            End If
        End If

        If e.KeyCode = Keys.F4 And btnLineasPartida.Enabled Then
            ver_gastos_asociados()
        End If

        If e.KeyCode = Keys.P And e.Control And btnImprimir.Enabled Then
            ver_reporte()
        End If
    End Sub
    Private Sub btnLineasPartida_Click(sender As Object, e As System.EventArgs) Handles btnLineasPartida.Click
        ver_lineas_partida()
    End Sub
    ''' <summary>
    ''' The contact list opens in supplier-selection mode, and a choice arrives through
    ''' proveedor_actualizado.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As System.Object, e As System.EventArgs) Handles btnBuscar.Click
        If Utilidades.se_puede_abrir(f_proveedores) = False Then
            f_proveedores = New Contactos(True, Contactos.tipoContacto.Proveedores)
        End If
        f_proveedores.Show()
        f_proveedores.Focus()
    End Sub
    ''' <summary>
    ''' Only an assigned supplier can be edited. Integer.MinValue means none is set.
    ''' </summary>
    Private Sub btnEditar_Click(sender As System.Object, e As System.EventArgs) Handles btnEditar.Click
        If m_compra.idReferenciaContacto = Integer.MinValue Then
            Exit Sub
        End If
        If Utilidades.se_puede_abrir(f_proveedor) = False Then
            f_proveedor = New EditarContacto(m_compra.idReferenciaContacto)
        End If
        f_proveedor.Show()
        f_proveedor.Focus()
    End Sub
    ''' <summary>
    ''' Stores the chosen book, applies the small-taxpayer lock, recalculates VAT and refreshes the
    ''' totals.
    ''' </summary>
    Private Sub cbbLibroIva_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbLibroIva.SelectedIndexChanged

        If inicializado = False Then Exit Sub
        m_compra.libro_iva = CInt(cbbLibroIva.SelectedValue)

        actualizar_libro()

        m_compra.calcular_iva()
        actualizar_totales()
    End Sub
    Private Sub cbbPeriodoIva_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbPeriodoIva.SelectedIndexChanged
        If inicializado = False Then Exit Sub
        m_compra.fecha_contable = CDate(cbbPeriodoIva.SelectedValue)
    End Sub
    Private Sub cbbBodega_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbBodega.SelectedIndexChanged
        If inicializado = False Then Exit Sub
        m_compra.bodega = cbbBodega.SelectedValue
    End Sub
    Private Sub txtSerie_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtSerie.TextChanged
        If inicializado = False Then Exit Sub
        m_compra.serie = txtSerie.Text
    End Sub
    Private Sub btnImprimir_Click(sender As System.Object, e As System.EventArgs) Handles btnImprimir.Click
        ver_reporte()
    End Sub
    Private Sub txtFechaEstimadaPago_Validated(sender As System.Object, e As System.EventArgs) Handles txtFechaEstimadaPago.Validated
        If inicializado = False Then Exit Sub
        m_compra.pago_estimado = txtFechaEstimadaPago.Fecha
    End Sub
    ''' <summary>
    ''' Unless the book is small-taxpayer, monto is rebuilt as bienes + servicios + importaciones +
    ''' combustible. For example, 100 + 50 + 0 + 0 gives 150. Exempt is not part of this sum.
    ''' </summary>
    Private Sub txtServicios_Validated(sender As System.Object, e As System.EventArgs) Handles txtServicios.Validated
        If inicializado = False Then Exit Sub
        m_compra.servicios = txtServicios.Numero
        If m_compra.libro_iva <> LibroIva.Tipos.PequenoContribuyente Then
            m_compra.monto = m_compra.bienes + m_compra.servicios + m_compra.importaciones + m_compra.combustible
        End If
        actualizar_totales()
    End Sub
    ''' <summary>
    ''' Exempt is only stored, and the totals are re-read from the model.
    ''' </summary>
    Private Sub txtExento_Validated(sender As System.Object, e As System.EventArgs) Handles txtExento.Validated
        If inicializado = False Then Exit Sub
        m_compra.exento = txtExento.Numero
        actualizar_totales()
    End Sub
    Private Sub btnVerGastos_Click(sender As System.Object, e As System.EventArgs) Handles btnVerGastos.Click
        ver_gastos_asociados()
    End Sub
    ''' <summary>
    ''' Save-and-new: nuevo runs only when guardar set guardado.
    ''' </summary>
    Private Sub btnGuardarNuevo_Click(sender As Object, e As EventArgs) Handles btnGuardarNuevo.Click
        guardar()
        If guardado Then nuevo()
    End Sub
    Private Sub cbbCategoria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbCategoria.SelectedIndexChanged
        If inicializado = False Then Exit Sub
        m_compra.egreso = cbbCategoria.SelectedValue
    End Sub
#Region "Manejo de Hijos"
    'Lineas
    Private WithEvents f_lineas As EditarLineasCompra
    Private WithEvents f_lineas_surtir As EditarLineasCompraSurtir
    ''' <summary>
    ''' One handler for both line editors clears both fields, so the next ver_lineas builds a fresh
    ''' window whichever one closed.
    ''' </summary>
    Private Sub lineas_closed() Handles f_lineas.Cerrado, f_lineas_surtir.Cerrado
        f_lineas = Nothing
        f_lineas_surtir = Nothing
    End Sub
    ''' <summary>
    ''' Raised by the line and expense editors: recomputes the amount, refreshes totals, offers an
    ''' entry review as guardar does, and notifies listeners with the purchase id.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado, f_lineas_surtir.Actualizado, f_gastos.Actualizado
        m_compra.actualizarMonto()
        actualizar_totales()
        If (m_compra.cantidad_lineas > 0 And modificado) Then
            If (DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", Application.ProductName, MessageBoxButtons.YesNo)) Then
                ver_lineas_partida()
            End If
        End If
        OnActualizado(m_compra.id)
    End Sub
    Private WithEvents f_partida As EditarLineasPoliza
    Private Sub actualizar_poliza() Handles f_partida.Actualizado
        actualizar_totales_partida()
    End Sub
    Private WithEvents f_gastos As EditarCompraGastosAsociados
    Private WithEvents f_proveedor As EditarContacto
    Private WithEvents f_proveedores As Contactos
    ''' <summary>
    ''' The id arrives untyped and is converted with CInt. The supplier is stored, its NIT data
    ''' copied in, and the form marked modified.
    ''' </summary>
    Private Sub proveedor_actualizado(ByVal id) Handles f_proveedor.Actualizado, f_proveedores.Actualizado
        lblProveedor.Text = New Contacto(CInt(id)).nombre_completo
        m_compra.idReferenciaContacto = CInt(id)
        actualizar_nit()
        modificado = True
    End Sub
#End Region
#Region "Manejo reportes"
    Private WithEvents ImpresionCompra As New PerpetuumSoft.Reporting.Components.InlineReportSlot
    ''' <summary>
    ''' Prepares the "compras" format from the purchase's print data and adds the associated
    ''' expenses as the "Datos2" source. Prepare renders the report, and the preview opens on
    ''' RenderCompleted. Errors are shown, and the cursor is restored in both paths.
    ''' </summary>
    Private Sub ver_reporte()
        Cursor = Cursors.WaitCursor

        Try
            Formato.preparar(ReportManager1, ImpresionCompra, m_compra.impresion, "compras")
            ReportManager1.DataSources.Add("Datos2", m_compra.asociados)
            ImpresionCompra.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Cursor = Cursors.Default
        End Try

        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Fills the report parameters. Payment terms read "Contado" for 0 days, otherwise the day
    ''' count, for example 30 becomes "30 días". The emission date is formatted as dd/MM/yyyy.
    ''' </summary>
    Private Sub ImpresionCompra_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionCompra.GetReportParameter
        e.Parameters("proveedor").Value = m_compra.nombre
        Dim vence = "Contado"
        If (m_compra.vence > 0) Then
            vence = String.Concat(m_compra.vence.ToString, " días")
        End If
        e.Parameters("forma_pago").Value = vence
        e.Parameters("numero").Value = m_compra.numero
        e.Parameters("fecha").Value = m_compra.fecha_emision.ToString("dd/MM/yyyy")
    End Sub
    Private Sub ImpresionCompra_RenderCompleted(sender As System.Object, e As System.EventArgs) Handles ImpresionCompra.RenderCompleted
        Dim p As New PreviewReport(ImpresionCompra)
        p.Icon = My.Resources.reportes
        ' The viewer's Export action is intercepted so exportar_excel replaces it. The preview is
        ' owned by this form.
        AddHandler p.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        p.Show(Me)
    End Sub
    ''' <summary>
    ''' Marks the export event handled so the viewer's own export does not run, then exports the
    ''' "Datos" source through the session helper under the name "Compra".
    ''' </summary>
    Private Sub exportar_excel(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Compra")
    End Sub
#End Region
End Class
End Namespace
