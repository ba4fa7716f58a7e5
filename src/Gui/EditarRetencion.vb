' Edits a single Retencion record, either a new one of the issued or received kind or an existing
' one loaded by id. The text boxes and combo copy their values into the model m through change and
' validation handlers, and guardar validates m and then inserts or updates it. Child windows edit
' lines, accounting-entry lines, project allocations, contacts and an attached PDF, and their
' Actualizado events refresh this form's totals and locks. The constructor must finish filling the
' controls before setting inicializado, because until then every handler exits without writing to
' m.
Imports System.ComponentModel
Imports DORSANIA.General.Controles
Imports DORSANIA.Dal.Pg
Imports System.IO

Namespace Gui
Public Class EditarRetencion
    Inherits FormEdicion

#Region "Atributos"
    ''' <summary>
    ''' Model behind every control, created by inicializar or cargar_datos before any handler may
    ''' touch it.
    ''' </summary>
    Private m As Retencion
    ''' <summary>
    ''' True for issued documents; for an existing record the constructor replaces the argument with
    ''' a value derived from the stored document type.
    ''' </summary>
    Private emitida As Boolean
    ''' <summary>
    ''' Set when the NIT text changes and cleared once the Validating lookup or a contact fill has
    ''' handled it, so the lookup runs only after real edits.
    ''' </summary>
    Private nit_modificado As Boolean
#End Region

#Region "Controles"
    ''' <summary>
    ''' These are declared WithEvents so that the Actualizado handlers at the end of the class can
    ''' react to them; f_imagen has no events handled.
    ''' </summary>
    Private WithEvents f_lineas_poliza As EditarLineasPoliza
    Private WithEvents f_lineas As EditarLineasRetencion
    Private WithEvents f_lineas_proyecto As RepartirEnProyectos
    Private WithEvents f_contacto As EditarContacto
    Private WithEvents f_contactos As Contactos
    Private f_imagen As SeleccionarImagen
#End Region

#Region "Constructores"
    ''' <summary>
    ''' Integer.MinValue as id means a new record. For id = 25 the record is loaded, and emitida
    ''' becomes True only if its tipo_documento is RetencionIvaEmitida, whatever the caller passed.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue, Optional ByVal emitida As Boolean = False)
        InitializeComponent()
        Size = New Size(710, 510)
        Me.id = id
        nuevo_registro = (id = Integer.MinValue)
        txtMonto.Formato = Constantes.FMoneda
        aplicar_permisos()
        Me.emitida = emitida
        If nuevo_registro Then
            inicializar(emitida)
        Else
            cargar_datos()
            Me.emitida = (m.tipo_documento = TiposDocumento.RetencionIvaEmitida)
        End If
        ' Totals and locks are applied here, after m exists, and before inicializado is set, so
        ' control changes made here do not write back to m.
        actualizar_totales()
        bloquear_datos()
        Text = m(nuevo_registro)
        Icon = My.Resources.compras
        inicializado = True
    End Sub
    ''' <summary>
    ''' Runs after the constructor, so it sees the emitida value derived for existing records and
    ''' labels the contact as supplier or customer.
    ''' </summary>
    Private Sub EditarRetencion_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If emitida Then
            GroupBox1.Text = "Proveedor"
            labelContacto.Text = "Proveedor:"
        Else
            GroupBox1.Text = "Cliente"
            labelContacto.Text = "Cliente:"
        End If
    End Sub
    Private Sub aplicar_permisos()
        ' Without the accounting-entry permission, the entry totals panel is removed;
        ' ver_lineas_poliza checks the same permission again.
        If Not Permiso.permitido(Tarea.Tareas.PartidasContables) Then
            flpDerecha.Controls.Remove(grTotalesPartida)
        End If
    End Sub
    ''' <summary>
    ''' The emission date must be set before actualizar_periodos_iva, because the period list is
    ''' built from m.emision; only then can fecha_contable take the combo's initial value.
    ''' </summary>
    Private Sub inicializar(ByVal emitida As Boolean)
        m = New Retencion(Integer.MinValue)
        With m
            If emitida Then
                .tipo_documento = TiposDocumento.RetencionIvaEmitida
            Else
                .tipo_documento = TiposDocumento.RetencionIvaRecibida
            End If
            .emision = Servidor.fecha
            actualizar_periodos_iva()
            .fecha_contable = CType(cbbPeriodoIva.SelectedValue, Date)
            txtEmision.Fecha = .emision
            .usuario = ConnString.usuario
            .fecha_operacion = Servidor.fecha
            ' NIT and name are read from the text boxes as they stand rather than left unset.
            .nit = txtNit.Text
            .nombre = txtNombre.Text
            .monto = 0D
            .empresa = Sesion.empresa.id
        End With
        txtNumero.Clear()
        txtDescripcion.Clear()
        lblContacto.Text = String.Empty
        nuevo_registro = True
        Text = m(nuevo_registro)
    End Sub
    ''' <summary>
    ''' Fills the controls from the stored record. These assignments fire the change handlers, but
    ''' those exit while inicializado is still False.
    ''' </summary>
    Private Sub cargar_datos()
        m = New Retencion(id)
        With m
            txtNit.Text = .nit
            txtNombre.Text = .nombre
            txtNumero.Text = .numero
            txtEmision.Text = .emision.ToString("dd/MM/yyyy")
            ' Periods are rebuilt for the stored emission date before selecting the stored
            ' fecha_contable, so the saved value can be found in the list.
            actualizar_periodos_iva()
            cbbPeriodoIva.SelectedValue = .fecha_contable
            txtMonto.Numero = .monto
            txtDescripcion.Text = .concepto
            lblContacto.Text = New Contacto(.contacto).nombre_completo
            lblTotalLineas.numero = m.total_lineas
        End With
        ' Buttons that need a saved record are enabled here; for a new record they are only
        ' enabled after a successful guardar.
        btnLineas.Enabled = True
        btnLineasPartida.Enabled = True
        btnImagen.Enabled = True
        btnVer.Enabled = True
        btnLineasProyectos.Enabled = True
    End Sub
    Private Sub actualizar_totales()
        With m
            lblDebe.moneda = .total_debe
            lblHaber.moneda = .total_haber
            lblTotal.moneda = .saldo
            lblTotalLineasPartida.numero = .cantidad_lineas
            lblProyectos.numero = m.cantidad_lineas_proyectos
        End With
    End Sub
    Private Sub ver_lineas()
        If Not btnLineas.Enabled Then Exit Sub
        ' An existing window is reused when se_puede_abrir accepts it; otherwise a new one is
        ' created for the same model m.
        If Not se_puede_abrir(f_lineas) Then
            f_lineas = New EditarLineasRetencion(m, True)
        End If
        ' If the window is already disposed, nothing is shown.
        If f_lineas.IsDisposed Then Exit Sub
        f_lineas.Show()
        f_lineas.Focus()
    End Sub
    Private Sub ver_lineas_poliza()
        If Not Permiso.permitido(Tarea.Tareas.PartidasContables) Then Exit Sub
        If Not btnLineasPartida.Enabled Then Exit Sub
        If Not se_puede_abrir(f_lineas_poliza) Then
            f_lineas_poliza = New EditarLineasPoliza(m)
        End If
        f_lineas_poliza.Show()
        f_lineas_poliza.Focus()
    End Sub
    Private Sub actualizar_nit()
        ' The NIT and name are taken from the contact only when a contact is set and the document
        ' has no lines. Setting txtNit fires TextChanged, which sets nit_modificado, so it is
        ' cleared afterwards to skip a redundant Validating lookup.
        If m.contacto = Integer.MinValue Then Exit Sub
        If m.total_lineas > 0 Then Exit Sub
        With New Contacto(m.contacto)
            txtNit.Text = .nit
            txtNombre.Text = .nombre_factura
            nit_modificado = False
        End With
    End Sub
    ''' <summary>
    ''' Once at least one line exists, NIT, name and amount become read-only. Nothing in this class
    ''' makes them editable again.
    ''' </summary>
    Private Sub bloquear_datos()
        If m.total_lineas = 0 Then Exit Sub
        txtNit.ReadOnly = True
        txtNombre.ReadOnly = True
        txtMonto.ReadOnly = True
    End Sub
    Private Sub actualizar_periodos_iva()
        With cbbPeriodoIva
            .DataSource = LibroIva.periodos_validos(m.emision)
            .DisplayMember = "nombre"
            .ValueMember = "fecha"
        End With
    End Sub
    Private Sub ver_lineas_proyecto()
        If Not btnLineasProyectos.Enabled Then Exit Sub
        If Not se_puede_abrir(f_lineas_proyecto) Then
            f_lineas_proyecto = New RepartirEnProyectos(m, True)
        End If
        f_lineas_proyecto.Show()
        f_lineas_proyecto.Focus()
    End Sub

#End Region

#Region "Metodos Protegidos"
    ''' <summary>
    ''' The checks run against the model, not the controls, in the order NIT, name, number,
    ''' emission. The first failing check shows its message, focuses its field and stops.
    ''' </summary>
    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(m.nit) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nit"),
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            txtNit.Focus()
            Exit Sub
        End If
        If String.IsNullOrEmpty(m.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"),
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            txtNombre.Focus()
            Exit Sub
        End If
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"),
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Exit Sub
        End If
        ' Date.MinValue marks an emission date that was never set.
        If m.emision = Date.MinValue Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"),
                            Application.ProductName,
                            MessageBoxButtons.OK,
                            MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Exit Sub
        End If
        Try
            If nuevo_registro Then
                ' A failed insert raises before these lines, so nuevo_registro stays True and the
                ' next save retries the insert.
                m.insert()
                nuevo_registro = False
                id = m.id
            Else
                m.update()
            End If

            ' Listeners are notified before the buttons are enabled. Any exception skips all of
            ' the UI updates below.
            OnActualizado(m.id)

            btnLineasPartida.Enabled = True
            btnLineasProyectos.Enabled = True
            reset(btnLineas)
            btnImagen.Enabled = True
            btnVer.Enabled = True
            Me.Text = m(nuevo_registro)
            If se_puede_abrir(f_lineas_proyecto) Then
                f_lineas_proyecto.lblTotal.moneda = m.por_asignar_a_proyectos
            End If
            ' The user is offered the entry review only when entry lines exist and the form is
            ' flagged as modified. Both operands of And are always evaluated.
            If m.cantidad_lineas > 0 And modificado Then
                If DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?",
                                                      Application.ProductName,
                                                      MessageBoxButtons.YesNo) Then
                    ver_lineas_poliza()
                End If
            End If
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub
#End Region

#Region "Eventos"
    Private Sub txtNit_TextChanged(sender As Object, e As EventArgs) Handles txtNit.TextChanged
        If Not inicializado Then Exit Sub
        ' Each keystroke updates m.nit and marks the NIT for lookup on Validating.
        m.nit = txtNit.Text
        nit_modificado = True
    End Sub
    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If Not inicializado Then Exit Sub
        m.nombre = txtNombre.Text
    End Sub
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If Not inicializado Then Exit Sub
        m.numero = txtNumero.Text
        ' The caption is rebuilt because it depends on m.
        Me.Text = m(nuevo_registro)
    End Sub
    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If Not inicializado Then Exit Sub
        ' Changing the date rebuilds the list of valid IVA periods, since the periods depend on
        ' m.emision.
        m.emision = txtEmision.Fecha
        actualizar_periodos_iva()
    End Sub
    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If Not inicializado Then Exit Sub
        m.concepto = txtDescripcion.Text
    End Sub
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
    ''' <summary>
    ''' The name is always cleared, and that clear also empties m.nombre through its TextChanged
    ''' handler. A known NIT refills the name and moves focus to the number; an unknown one leaves
    ''' the name for manual entry.
    ''' </summary>
    Private Sub txtNit_Validating(sender As Object, e As CancelEventArgs) Handles txtNit.Validating
        If Not nit_modificado Then Exit Sub
        With New Nit(txtNit.Text)
            txtNombre.Clear()
            If .existe Then
                txtNombre.Text = .nombre
                nit_modificado = False
                txtNumero.Focus()
                Exit Sub
            End If
            nit_modificado = False
            txtNombre.Focus()
        End With
    End Sub
    Private Sub btnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub
    Private Sub EditarRetencion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Child windows are closed with this form.
        cerrar_si_se_puede(f_lineas)
        cerrar_si_se_puede(f_lineas_poliza)
        cerrar_si_se_puede(f_lineas_proyecto)
        cerrar_si_se_puede(f_contacto)
        cerrar_si_se_puede(f_contactos)
        cerrar_si_se_puede(f_imagen)
    End Sub
    Private Sub EditarRetencion_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' F1, F2 and F4 go through the same methods as the buttons, so their enabled and
        ' permission checks still apply.
        If e.KeyCode = Keys.F1 Then ver_lineas()
        If e.KeyCode = Keys.F2 Then ver_lineas_poliza()
        If e.KeyCode = Keys.F4 Then ver_lineas_proyecto()
    End Sub
    Private Sub btnLineasPartida_Click(sender As Object, e As EventArgs) Handles btnLineasPartida.Click
        ver_lineas_poliza()
    End Sub
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        If Not se_puede_abrir(f_contactos) Then
            f_contactos = New Contactos(True, Contactos.tipoContacto.Todos)
        End If
        f_contactos.Show()
        f_contactos.Focus()
    End Sub
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If Not m.tiene_contacto Then Exit Sub
        If Not se_puede_abrir(f_contacto) Then
            f_contacto = New EditarContacto(m.contacto, "")
        End If
        f_contacto.Show()
        f_contacto.Focus()
    End Sub
    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        ' Integer.MinValue means no contact, the same check used in actualizar_nit. Marking the
        ' form modified feeds the entry-review prompt in guardar.
        m.contacto = Integer.MinValue
        lblContacto.Text = String.Empty
        modificado = True
    End Sub
    Private Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If Not inicializado Then Exit Sub
        m.monto = txtMonto.Numero
    End Sub
    Private Sub cbbPeriodoIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbPeriodoIva.SelectedIndexChanged
        If Not inicializado Then Exit Sub
        ' If the combo has no selection, CType of Nothing gives Date.MinValue.
        m.fecha_contable = CType(cbbPeriodoIva.SelectedValue, Date)
    End Sub
    Private Sub btnImagen_Click(sender As Object, e As EventArgs) Handles btnImagen.Click
        If Not se_puede_abrir(f_imagen) Then
            f_imagen = New SeleccionarImagen(m, SeleccionarImagen.tipoImagen.PDF)
        End If
        f_imagen.Show()
        f_imagen.Focus()
    End Sub
    Private Sub btnVer_Click(sender As Object, e As EventArgs) Handles btnVer.Click
        Try
            ' When verImagen throws FileNotFoundException, the PDF selector opens for the same
            ' record so a file can be attached.
            verImagen(m)
        Catch ex As FileNotFoundException
            If Not se_puede_abrir(f_imagen) Then
                f_imagen = New SeleccionarImagen(m, SeleccionarImagen.tipoImagen.PDF)
            End If
            f_imagen.Show()
            f_imagen.Focus()
        End Try
    End Sub
    Private Sub btnLineasProyectos_Click(sender As Object, e As EventArgs) Handles btnLineasProyectos.Click
        ver_lineas_proyecto()
    End Sub
    Private Sub actualizar() Handles f_lineas_poliza.Actualizado
        actualizar_totales()
    End Sub
    ''' <summary>
    ''' The id arrives as Object and is converted with CInt. The contact is stored before
    ''' actualizar_nit, which reads m.contacto and may overwrite NIT and name.
    ''' </summary>
    Private Sub cliente_actualizado(ByVal id As Object) Handles f_contacto.Actualizado,
                                                                f_contactos.Actualizado
        lblContacto.Text = New Contacto(CInt(id)).nombre_completo
        m.contacto = CInt(id)
        actualizar_nit()
        modificado = True
    End Sub
    Private Sub actualizar_lineas() Handles f_lineas.Actualizado
        ' The lines window may change m.monto and the line count. Setting the controls here does
        ' not fire Validated, so m stays the source. bloquear_datos then locks the header once
        ' lines exist.
        txtMonto.Numero = m.monto
        lblTotalLineas.numero = m.total_lineas
        bloquear_datos()
        OnActualizado(id)
    End Sub
    Private Sub proyectosActualizado() Handles f_lineas_proyecto.Actualizado
        lblProyectos.numero = m.cantidad_lineas_proyectos
    End Sub

#End Region

End Class
End Namespace
