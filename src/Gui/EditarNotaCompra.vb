' Edits one purchase note held in m_nota, either a new record or one loaded by id. The constructor
' fills the document-type combo, applies permissions, then builds or loads the record and shows
' its totals. Control events write user edits straight into m_nota, but only once inicializado is
' set, so values written into controls during setup are not copied back. Child windows for lines,
' accounting entries, suppliers, image and projects are created once, reused while se_puede_abrir
' allows it, refresh this form through their events, and close with it. guardar validates m_nota,
' then inserts or updates it and enables the follow-up buttons.
Imports DORSANIA.Atajo
Imports DORSANIA.Dal
Imports DORSANIA.General.Controles.Edicion

Namespace Gui
''' <summary>
''' Formulario para el registro de compras.
''' </summary>
Public Class EditarNotaCompra
    Inherits FormEdicion

    ''' <summary>
    ''' registro compra  en edición.
    ''' </summary>
    Private m_nota As NotaCompra

    ''' <summary>
    ''' indica si el nit ha sido modificado.
    ''' </summary>
    Private nit_modificado As Boolean

    ''' <summary>
    ''' Inicializa una nueva instancia de egreso.
    ''' </summary>
    ''' <param name="id">identificador del registro a cargar.</param>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        cargar_cbbs()

        Me.id = id

        ' The default argument Integer.MinValue marks a record that is not yet stored; any other
        ' id is loaded by cargar_datos.
        nuevo_registro = id = Integer.MinValue

        aplicar_permisos()

        If nuevo_registro Then
            ' se inicializan los valores del nuevo registro.
            inicializar()
        Else
            cargar_datos()
        End If

        ' Reads from m_nota, so it must run after either branch has created the record.
        actualizar_totales()

        Me.Text = m_nota(nuevo_registro)

        Icon = My.Resources.compras

        ' Set last: until now every change handler returns early, so filling controls above
        ' neither rewrites m_nota nor flags the NIT as modified.
        inicializado = True
    End Sub

    ''' <summary>
    ''' Configura los elementos del formulario para su uso.
    ''' </summary>
    Private Sub aplicar_permisos()
        Me.Size = New Size(760, 570)
        ' Without the accounting-entries permission, both accounting groups are taken off the
        ' right panel; ver_lineas_poliza checks the same permission again because F2 also reaches
        ' it.
        If (Not Permiso.permitido(Tarea.Tareas.PartidasContables)) Then
            flpDerecha.Controls.Remove(grPartida)
            flpDerecha.Controls.Remove(grTotalesPartida)
        End If
    End Sub

    ''' <summary>
    ''' Inicializa un nuevo registro.
    ''' </summary>
    Private Sub inicializar()
        ' Selecting the first document type gives SelectedValue a value to copy into the new
        ' record; the combo's change handler ignores this because inicializado is still False.
        cbbDoc.SelectedIndex = 0

        ' se crea un objeto egreso para el nuevo registro.
        m_nota = New NotaCompra
        With m_nota
            .tipo_documento = cbbDoc.SelectedValue
            ' The fiscal flag here and the IVA rate below both follow from the selected document
            ' type.
            .fiscal = TipoDocumento.es_fiscal(.tipo_documento)
            ' Emission and operation dates come from the server's date, not from the local clock.
            .emision = Dal.Pg.Servidor.fecha
            txtEmision.fecha = .emision
            .usuario = Dal.Pg.ConnString.usuario
            .fecha_operacion = Dal.Pg.Servidor.fecha
            .iva = TipoDocumento.iva(.tipo_documento)

            .nit = txtNit.Text
            .nombre = txtNombre.Text

            .monto = 0
            lblMonto.moneda = .monto

            .empresa = Sesion.empresa.id
        End With

        ' The valid periods depend on m_nota.emision, so this runs after emision is set, and the
        ' first offered period becomes the record's fecha_contable.
        actualizar_periodos_iva()

        m_nota.fecha_contable = cbbPeriodoIva.SelectedValue

        ' Cleared so txtNit_Validating does not look up a NIT the user has not typed.
        nit_modificado = False

        lblIVA.moneda = 0

        txtNumero.Clear()
        txtDescripcion.Clear()

        lblProveedor.Text = String.Empty
    End Sub

    ''' <summary>
    ''' Carga la información desde la base de datos.
    ''' </summary>
    Private Sub cargar_datos()
        m_nota = New NotaCompra(id)
        With m_nota
            txtNit.Text = .nit
            txtNombre.Text = .nombre

            ' Setting SelectedValue raises SelectedIndexChanged, which returns early here, so the
            ' stored document type is not rewritten.
            cbbDoc.SelectedValue = .tipo_documento
            txtSerie.Text = .serie
            txtNumero.Text = .numero
            txtEmision.Text = .emision.ToString("dd/MM/yyyy")
            lblMonto.moneda = .monto
            txtDescripcion.Text = .concepto

            lblProveedor.Text = New Contacto(.idReferenciaContacto).nombre_completo

            lblIVA.moneda = .total_iva
        End With

        ' The period list is rebuilt for the loaded emission date before the saved period is
        ' selected from it.
        actualizar_periodos_iva()

        cbbPeriodoIva.SelectedValue = m_nota.fecha_contable

        ' These buttons need a stored record, so they start enabled only when loading; a new
        ' record gets them after its first save in guardar.
        btnLineas.Enabled = True
        btnLineasPartida.Enabled = True
        btnImagen.Enabled = True
        btnVer.Enabled = True
        btnProyectos.Enabled = True

    End Sub

    ''' <summary>
    ''' Carga en los controles combo, los calores estaticos.
    ''' </summary>
    Private Sub cargar_cbbs()
        ' Only purchase-note document types are offered; the combo shows nombre and yields id as
        ' its value.
        Dim dv As New DataView(TipoDocumento.lista_notas_compras)
        With cbbDoc
            .DataSource = dv
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' Actualiza los totales de la partida contable.
    ''' </summary>
    Private Sub actualizar_totales()
        ' Debit, credit and balance of the record's accounting entry, with the line and project
        ' counts below.
        lblDebe.moneda = m_nota.total_debe
        lblHaber.moneda = m_nota.total_haber
        lblTotal.moneda = m_nota.saldo

        lblTotalLineasPartida.numero = m_nota.cantidad_lineas

        lblTotalLineas.numero = m_nota.total_lineas

        lblMonto.moneda = m_nota.monto
        labelProyectos.numero = m_nota.cantidad_lineas_proyectos
    End Sub

    ''' <summary>
    ''' Muestra el detalle del egreso.
    ''' </summary>
    Private Sub ver_lineas()
        ' F1 reaches this method too, so the button state gates it here as well as in the UI.
        If Not btnLineas.Enabled Then Return
        ' An existing lines window is reused while se_puede_abrir accepts it; otherwise a new one
        ' is built over the same m_nota.
        If Not se_puede_abrir(f_lineas) Then
            f_lineas = New EditarLineasNotaCompra(m_nota, True)
        End If
        f_lineas.Show()
        f_lineas.Focus()
    End Sub

    ''' <summary>
    ''' Muestra el detalle de la partida contable.
    ''' </summary>
    Private Sub ver_lineas_poliza()
        If Not Permiso.permitido(Tarea.Tareas.PartidasContables) Then
            Return
        End If

        If Not btnLineasPartida.Enabled Then Return

        If Not se_puede_abrir(f_lineas_poliza) Then f_lineas_poliza = New EditarLineasPoliza(m_nota)

        f_lineas_poliza.Show()
        f_lineas_poliza.Focus()
    End Sub

    ''' <summary>
    ''' Indica que el nit ha cambiado, entonces se busca el proveedor 
    ''' en la base de datos y se carga en la inferfaz.
    ''' </summary>
    Private Sub actualizar_nit()
        ' Integer.MinValue means no supplier is linked, and the NIT and name boxes keep what the
        ' user typed.
        If m_nota.idReferenciaContacto = Integer.MinValue Then Return

        Dim c As New Contacto(m_nota.idReferenciaContacto)
        txtNit.Text = c.nit
        txtNombre.Text = c.nombre_factura
        ' With inicializado True, the two assignments above fire TextChanged, which sets
        ' nit_modificado; clearing it stops txtNit_Validating from looking the NIT up again.
        nit_modificado = False
    End Sub

    ''' <summary>
    ''' Actualiza los períodos de IVA, en base a la fecha de emisión.
    ''' </summary>
    Private Sub actualizar_periodos_iva()
        With cbbPeriodoIva
            ' The combo value is the period's fecha, which the change handler stores as
            ' m_nota.fecha_contable.
            .DataSource = LibroIva.periodos_validos(m_nota.emision)
            .DisplayMember = "nombre"
            .ValueMember = "fecha"
        End With
    End Sub

    ''' <summary>
    ''' Muestra el repartidor de proyectos.
    ''' </summary>
    Private Sub ver_proyectos()
        ' Projects are gated by the lines button, so they open only under the same condition as
        ' the lines window.
        If Not btnLineas.Enabled Then Return
        If Not se_puede_abrir(f_proyectos) Then
            f_proyectos = New RepartirEnProyectos(m_nota, True)
        End If
        f_proyectos.Show()
        f_proyectos.Focus()
    End Sub

    ''' <summary>
    ''' Valida y guarda los datos en la base de datos.
    ''' </summary>
    Protected Overrides Sub guardar()
        ' Checks read m_nota, not the controls, which the change handlers keep in sync; the first
        ' empty field shows a warning, takes the focus and stops the save.
        If String.IsNullOrEmpty(m_nota.nit) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nit"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNit.Focus()
            Return
        End If

        If String.IsNullOrEmpty(m_nota.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
            Return
        End If

        If String.IsNullOrEmpty(m_nota.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return
        End If

        ' Date.MinValue stands for an emission date that has not been set.
        If m_nota.emision = Date.MinValue Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Return
        End If

        Try
            If (nuevo_registro) Then

                m_nota.insert()

                ' After the insert the record is stored, so later saves take the update branch and
                ' the title is built as for an existing record.
                nuevo_registro = False

                id = m_nota.id

            Else

                m_nota.update()

                ' An open projects window gets its amount still to assign refreshed after the
                ' update.
                If se_puede_abrir(f_proyectos) Then
                    f_proyectos.lblTotal.moneda = m_nota.por_asignar_a_proyectos
                End If

            End If

            ' Observers are notified with the stored id on both insert and update.
            OnActualizado(m_nota.id)

            btnLineasPartida.Enabled = True

            btnProyectos.Enabled = True

            reset(btnLineas)

            btnImagen.Enabled = True
            btnVer.Enabled = True

            Me.Text = m_nota(nuevo_registro)

            ' The review prompt appears only when the entry already has lines and the form is
            ' marked modified; with And, both operands are evaluated.
            If m_nota.cantidad_lineas > 0 And modificado Then
                If (DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", Application.ProductName, MessageBoxButtons.YesNo)) Then
                    ver_lineas_poliza()
                End If
            End If
        Catch ex As MesCerradoException
            ' A closed-month error and data-layer errors are shown as warnings, leaving the form
            ' open with its edits intact for another try.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As DORSANIA.Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' Actualiza el NIT.
    ''' </summary>
    Private Sub txtNit_TextChanged(sender As Object, e As EventArgs) Handles txtNit.TextChanged
        If Not inicializado Then Return

        m_nota.nit = txtNit.Text
        ' Marks the NIT for lookup when the field is next validated.
        nit_modificado = True
    End Sub

    ''' <summary>
    ''' Actualiza el nombre.
    ''' </summary>
    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If Not inicializado Then Return
        m_nota.nombre = txtNombre.Text
    End Sub

    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If Not inicializado Then Return
        m_nota.numero = txtNumero.Text
        ' The window title follows the document number as it is typed.
        Me.Text = m_nota(nuevo_registro)
    End Sub

    ''' <summary>
    ''' Actualiza la fecha de emisión.
    ''' </summary>
    Private Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If Not inicializado Then Return
        ' Runs on Validated, so the period list is rebuilt once the user leaves the date field,
        ' and the offered periods can change with the new date.
        m_nota.emision = txtEmision.Fecha
        actualizar_periodos_iva()
    End Sub

    ''' <summary>
    ''' Actualiza el concepto.
    ''' </summary>
    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If Not inicializado Then Return
        m_nota.concepto = txtDescripcion.Text
    End Sub

    ''' <summary>
    ''' Invocar a guardar.
    ''' </summary>
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Valida que el NIT existe. Si no existe, pasa a ingresarlo
    ''' Caso contrario, pasa a ingresar el número de factura.
    ''' </summary>
    Private Sub txtNit_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtNit.Validating
        ' A lookup runs only after the NIT was edited; a known NIT fills the name and jumps to the
        ' document type, an unknown one leaves the name empty and focuses it for manual entry.
        If nit_modificado Then
            Dim n As New Nit(txtNit.Text)
            txtNombre.Clear()
            If n.existe Then
                nit_modificado = False
                txtNombre.Text = n.nombre
                cbbDoc.Focus()
            Else
                nit_modificado = False
                txtNombre.Focus()
            End If
        End If
    End Sub

    Private Sub cbbDoc_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbDoc.SelectedIndexChanged
        If Not inicializado Then Return

        m_nota.tipo_documento = cbbDoc.SelectedValue
    End Sub

    Private Sub btnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub

    Private Sub EditarNotaCompra_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Every child window this form may have opened is closed with it.
        cerrar_si_se_puede(f_lineas)
        cerrar_si_se_puede(f_lineas_poliza)
        cerrar_si_se_puede(f_proveedor)
        cerrar_si_se_puede(f_proveedores)
        cerrar_si_se_puede(f_imagen)
        cerrar_si_se_puede(f_proyectos)
    End Sub

    Private Sub EditarNotaCompra_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            ver_lineas()
        End If

        If e.KeyCode = Keys.F2 Then
            ver_lineas_poliza()
        End If
    End Sub

    Private Sub btnLineasPartida_Click(sender As Object, e As EventArgs) Handles btnLineasPartida.Click
        ver_lineas_poliza()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        ' Opens the contact list filtered to suppliers; a choice there arrives through
        ' proveedor_actualizado.
        If Not se_puede_abrir(f_proveedores) Then
            f_proveedores = New Contactos(True, Contactos.tipoContacto.Proveedores)
        End If
        f_proveedores.Show()
        f_proveedores.Focus()
    End Sub

    ''' <summary>
    ''' Edita el proveedor seleccionado.
    ''' </summary>
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        ' Only a positive contact id opens the editor, which excludes the Integer.MinValue
        ' no-supplier mark.
        If Not m_nota.idReferenciaContacto > 0 Then Return
        If Not se_puede_abrir(f_proveedor) Then f_proveedor = New EditarContacto(m_nota.idReferenciaContacto, "")
        f_proveedor.Show()
        f_proveedor.Focus()
    End Sub

    Private Sub cbbPeriodoIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbPeriodoIva.SelectedIndexChanged
        If inicializado Then m_nota.fecha_contable = cbbPeriodoIva.SelectedValue
    End Sub

    Private Sub txtSerie_TextChanged(sender As Object, e As EventArgs) Handles txtSerie.TextChanged
        If inicializado Then m_nota.serie = txtSerie.Text
    End Sub

    Private f_imagen As SeleccionarImagen

    Private Sub btnImagen_Click(sender As Object, e As EventArgs) Handles btnImagen.Click
        If Not se_puede_abrir(f_imagen) Then f_imagen = New SeleccionarImagen(m_nota, SeleccionarImagen.tipoImagen.PDF)
        f_imagen.Show()
        f_imagen.Focus()
    End Sub

    Private Sub btnVer_Click(sender As Object, e As EventArgs) Handles btnVer.Click
        Try
            ' When the record's file is not found, the PDF selector opens so one can be attached.
            Sesion.verImagen(m_nota)
        Catch ex As System.IO.FileNotFoundException
            If Not se_puede_abrir(f_imagen) Then f_imagen = New SeleccionarImagen(m_nota, SeleccionarImagen.tipoImagen.PDF)
            f_imagen.Show()
            f_imagen.Focus()
        End Try
    End Sub

    Private Sub btnProyectos_Click(sender As Object, e As EventArgs) Handles btnProyectos.Click
        ver_proyectos()
    End Sub

    ''' <summary>
    ''' Declared WithEvents so its Actualizado event can drive actualizar through Handles.
    ''' </summary>
    Private WithEvents f_lineas_poliza As EditarLineasPoliza

    ''' <summary>
    ''' Actualiza el formulario.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas_poliza.Actualizado
        actualizar_totales()
    End Sub

    Private WithEvents f_lineas As EditarLineasNotaCompra

    ''' <summary>
    ''' Actualiza el formulario y notifica a los observadores.
    ''' </summary>
    Private Sub actualizar_lineas() Handles f_lineas.actualizado
        ' Changed lines can change the note's amounts, so observers are notified as well as totals
        ' refreshed.
        actualizar_totales()
        OnActualizado(id)
    End Sub

    Private WithEvents f_proveedor As EditarContacto
    Private WithEvents f_proveedores As Contactos

    ''' <summary>
    ''' The contact editor and the supplier list both report a chosen contact here, which links it,
    ''' copies its NIT and name, and marks the form modified.
    ''' </summary>
    Private Sub proveedor_actualizado(id As Object) Handles f_proveedor.Actualizado, f_proveedores.Actualizado
        lblProveedor.Text = New Contacto(id).nombre_completo
        m_nota.idReferenciaContacto = id
        actualizar_nit()
        modificado = True
    End Sub

    Private WithEvents f_proyectos As RepartirEnProyectos

    Private Sub actualizar_proyectos() Handles f_proyectos.Actualizado
        ' Only the project line count changes when projects are redistributed.
        labelProyectos.numero = m_nota.cantidad_lineas_proyectos
    End Sub
End Class
End Namespace
