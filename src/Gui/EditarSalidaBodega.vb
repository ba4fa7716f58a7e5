' Windows form for creating or editing a warehouse exit record (SalidaBodega). It keeps an
' in-memory record in step with its controls and saves it through that object's insert and update
' calls. The constructor fills the combo boxes, then either starts a new record or loads one by
' id, and only afterwards raises inicializado so that change handlers ignore the setup writes. The
' charge-type combo decides which link the record carries (client, project or sale) and which
' search window btnBuscar opens. Child windows report back through events that write the chosen id
' into the record, and printing builds a report whose header values are read from the record.
Namespace Gui
Public Class EditarSalidaBodega

    ''' <summary>
    ''' Record being edited: every control handler writes into it, and guardar persists it.
    ''' Integer.MinValue in its contacto, proyecto and venta fields means no link.
    ''' </summary>
    Private m_salida As SalidaBodega
    ''' <summary>
    ''' Child windows are held WithEvents so their Actualizado or seleccionado events reach this
    ''' form; each is created on demand and closed together with the form.
    ''' </summary>
    Private WithEvents f_lineas As EditarLineasSalidaBodega
    Private WithEvents f_contactos As Contactos
    Private WithEvents f_contacto As EditarContacto
    Private WithEvents f_proyectos As BusquedaProyectos
    Private WithEvents f_ventas As BusquedaVentas


    ''' <summary>
    ''' Omitting id leaves Integer.MinValue, which marks a new record; any other value is loaded
    ''' from storage. cargar_cbb must run first so the combos have data sources before values are
    ''' assigned to them.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New()
        InitializeComponent()
        Size = New Size(720, 450)
        CerrarButton = btnCerrar

        cargar_cbb()

        Me.id = id
        nuevo_registro = (id = Integer.MinValue)
        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If

        Text = m_salida(nuevo_registro)

        Icon = My.Resources.inventario

        ' Raised last: until now the TextChanged and SelectedIndexChanged handlers skip their
        ' writes, so filling the controls above does not feed back into m_salida.
        inicializado = True
    End Sub

    Private Sub inicializar()
        m_salida = New SalidaBodega
        nuevo_registro = True

        ' Runs against the combo's first entry, selected in cargar_cbb, so the new record starts
        ' with that type's unrelated links cleared and its rubro state set.
        cambiar_tipo()


        With m_salida
            'datos generales
            .numero = SalidaBodega.siguiente
            txtNumero.Text = .numero
            .fecha_emision = txtFecha.Fecha
            .descripcion = txtDescripcion.Text
            .cobrada = False
            ' The emission date that is kept comes from the server clock and is then pushed back
            ' into txtFecha so the control matches the record.
            .fecha_emision = Dal.Pg.Servidor.fecha
            txtFecha.Fecha = .fecha_emision
            .bodega = 0
            cbbBodega.SelectedValue = .bodega
            ' The creating user and operation date come from the connection user and the server
            ' date, not from the form.
            .usuario = Dal.Pg.ConnString.usuario
            .fecha_operacion = Dal.Pg.Servidor.fecha
        End With

        txtNumero.Focus()
        txtNumero.SelectAll()
        txtDescripcion.Clear()
        Text = m_salida(nuevo_registro)

        lblTotalLineas.numero = 0
    End Sub

    ''' <summary>
    ''' Loads the stored record by id and mirrors it into the controls. Because inicializado is
    ''' still False, setting cbbTipo here does not run its change handler, so cambiar_tipo is called
    ''' directly instead.
    ''' </summary>
    Private Sub cargar_datos()
        m_salida = New SalidaBodega(id)

        btnLineas.Enabled = True
        ' For a record that already exists, saving starts disabled, while lines and printing are
        ' available at once.
        btnGuardar.Enabled = False

        With m_salida
            txtNumero.Text = .numero
            txtFecha.Fecha = .fecha_emision
            txtDescripcion.Text = .descripcion
            lblTotalLineas.numero = m_salida.total_lineas
            cbbBodega.SelectedValue = .bodega
            cbbTipo.SelectedValue = .tipo_cobro
            ' Must come after cbbTipo is set and before cbbRubro. cambiar_tipo clears the links
            ' that don't belong to the stored type and resets the rubro combo (to 0, or to the
            ' session default for projects), and the next line then restores the stored rubro.
            cambiar_tipo()
            cbbRubro.SelectedValue = .rubro_proyecto


            btnImprimir.Enabled = True


        End With

    End Sub

    ''' <summary>
    ''' Binds the three combos to their lists, using id as the value and nombre as the text. cbbTipo
    ''' is put on its first entry, which inicializar relies on for a new record's type.
    ''' </summary>
    Private Sub cargar_cbb()

        With cbbTipo
            .DataSource = SalidaBodega.lista_tipos_cobros()
            .ValueMember = "id"
            .DisplayMember = "nombre"
            .SelectedIndex = 0
        End With

        With cbbBodega
            .DataSource = Bodega.lista
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With

        With cbbRubro
            .DataSource = RubroProyecto.lista()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' Applies the selected charge type to the record. It sets the caption of the link label,
    ''' writes Integer.MinValue into the two links that don't apply, sets cobrada, shows the
    ''' remaining link's name, and enables the rubro combo only for projects. Example: switching to
    ''' Proyecto clears contacto and venta, disables btnEditar and preselects
    ''' Sesion.parametros.rubro_salidas. For an unknown type it returns after only enabling
    ''' btnEditar.
    ''' </summary>
    Private Sub cambiar_tipo()

        btnEditar.Enabled = True
        Select Case CInt(cbbTipo.SelectedValue)
            Case SalidaBodega.TipoCobro.NoCobrada
                labelAsociacion.Text = "Cliente:"
                m_salida.proyecto = Integer.MinValue
                m_salida.venta = Integer.MinValue
                m_salida.cobrada = False
                If IsNothing(m_salida.ref_contacto) Then
                    lblAsociacion.Text = ""
                Else
                    lblAsociacion.Text = m_salida.ref_contacto.nombre_completo
                End If
                cbbRubro.SelectedValue = 0
                cbbRubro.Enabled = False
            Case SalidaBodega.TipoCobro.PorCobrar
                labelAsociacion.Text = "Cliente:"
                m_salida.proyecto = Integer.MinValue
                m_salida.venta = Integer.MinValue
                ' PorCobrar is the only type that sets cobrada to True.
                m_salida.cobrada = True

                If IsNothing(m_salida.ref_contacto) Then
                    lblAsociacion.Text = ""
                Else
                    lblAsociacion.Text = m_salida.ref_contacto.nombre_completo
                End If
                cbbRubro.SelectedValue = 0
                cbbRubro.Enabled = False
            Case SalidaBodega.TipoCobro.Proyecto
                labelAsociacion.Text = "Proyecto:"
                m_salida.contacto = Integer.MinValue
                m_salida.venta = Integer.MinValue
                m_salida.cobrada = False
                btnEditar.Enabled = False
                If IsNothing(m_salida.ref_proyecto) Then
                    lblAsociacion.Text = ""
                Else
                    lblAsociacion.Text = m_salida.ref_proyecto.nombre_completo
                End If
                cbbRubro.SelectedValue = Sesion.parametros.rubro_salidas
                cbbRubro.Enabled = True
            Case SalidaBodega.TipoCobro.Cobrada
                labelAsociacion.Text = "Venta:"
                m_salida.contacto = Integer.MinValue
                m_salida.proyecto = Integer.MinValue
                m_salida.cobrada = False
                If IsNothing(m_salida.ref_venta) Then
                    lblAsociacion.Text = ""
                Else
                    lblAsociacion.Text = m_salida.ref_venta.numero_y_fecha
                End If
                cbbRubro.SelectedValue = 0
                cbbRubro.Enabled = False
            Case Else
                Return
        End Select
    End Sub

    ''' <summary>
    ''' Reuses the held lines window unless Utilidades.se_puede_abrir returns False for it; in that
    ''' case a new window is built over the same m_salida object, with a second argument computed by
    ''' MesAbierto.permitido from the emission date.
    ''' </summary>
    Private Sub ver_lineas()
        If Not Utilidades.se_puede_abrir(f_lineas) Then
            f_lineas = New EditarLineasSalidaBodega(m_salida, MesAbierto.permitido(m_salida.fecha_emision))
        End If
        f_lineas.Show()
        f_lineas.Focus()
    End Sub

    ''' <summary>
    ''' Checks the number, then the date, then the link required by the charge type. On the first
    ''' failure it shows a message, focuses the related control and returns False. Unlinked fields
    ''' hold Integer.MinValue, so the &lt; 0 tests catch them.
    ''' </summary>
    Private Function comprobar_datos() As Boolean
        If String.IsNullOrEmpty(m_salida.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"),
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return False
        ElseIf m_salida.fecha_emision = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"),
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFecha.Focus()
            Return False
        Else
            Dim tipo_cobro As SalidaBodega.TipoCobro = m_salida.tipo_cobro
            ' A tipo_cobro equal to the enum's default (zero) is treated as unset, and the combo's
            ' current selection is used instead.
            If tipo_cobro = Nothing Then
                tipo_cobro = cbbTipo.SelectedValue
            End If
            Select Case tipo_cobro
                Case SalidaBodega.TipoCobro.NoCobrada, SalidaBodega.TipoCobro.PorCobrar
                    If m_salida.contacto < 0 Then
                        MessageBox.Show(String.Format(My.Resources.CampoVacio, "Contacto"),
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        btnBuscar.Focus()
                        Return False
                    End If
                Case SalidaBodega.TipoCobro.Proyecto
                    If m_salida.proyecto < 0 Then
                        MessageBox.Show(String.Format(My.Resources.CampoVacio, "Proyecto"),
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        btnBuscar.Focus()
                        Return False
                    End If
                Case SalidaBodega.TipoCobro.Cobrada
                    If m_salida.venta < 0 Then
                        MessageBox.Show(String.Format(My.Resources.CampoVacio, "Venta"),
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        btnBuscar.Focus()
                        Return False
                    End If
            End Select
            Return True
        End If
    End Function

    ''' <summary>
    ''' Validates the input, then inserts a new record or updates an existing one. After a first
    ''' insert the form switches to edit mode: id takes the record's key and the lines button
    ''' becomes usable.
    ''' </summary>
    Protected Overrides Sub guardar()
        If Not comprobar_datos() Then
            Return
        End If

        Try
            If nuevo_registro Then
                ' A sale-linked exit is inserted together with lines filled from the sale, so the
                ' total label is refreshed here. venta_seleccionada relies on this and refills
                ' lines itself only for records that are already saved.
                If m_salida.tipo_cobro = SalidaBodega.TipoCobro.Cobrada Then
                    m_salida.insertar_y_llenar_lineas()
                    lblTotalLineas.numero = m_salida.total_lineas
                Else
                    m_salida.insert()
                End If
                id = m_salida.id
                nuevo_registro = False
                btnLineas.Enabled = True
            Else
                m_salida.update()
            End If
            ' Notifies listeners that the record changed, then refreshes the title, enables
            ' printing and passes btnLineas to the base helper reset.
            OnActualizado(m_salida.id)
            Text = m_salida(nuevo_registro)
            btnImprimir.Enabled = True
            reset(btnLineas)

        Catch ex As MesCerradoException
            ' Closed-month and closed-project errors show their own message. nuevo_registro is
            ' left unchanged, so the user can correct the data and save again.
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As ProyectoCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Dal.LlaveDuplicadaException
            ' A duplicate key is reported as a duplicate number, and the number field is selected
            ' for retyping.
            MessageBox.Show("El número ya existe, por favor ingrese uno nuevo.",
                            Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            txtNumero.SelectAll()
        End Try
    End Sub

    ''' <summary>
    ''' Each keystroke updates the record's number and rebuilds the window title from the record.
    ''' </summary>
    Private Sub txtNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_salida.numero = txtNumero.Text
            Text = m_salida(nuevo_registro)
        End If
    End Sub

    ''' <summary>
    ''' Handled on Validated rather than on a change event, so the date reaches the record only when
    ''' focus leaves the field.
    ''' </summary>
    Private Sub txtFecha_Validated(sender As Object, e As EventArgs) Handles txtFecha.Validated
        If inicializado Then
            m_salida.fecha_emision = txtFecha.Fecha
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m_salida.descripcion = txtDescripcion.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Closes each child window this form may have opened, so none of them outlives it.
    ''' </summary>
    Private Sub EditarSalidaBodega_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'cerrar las ventanas
        Utilidades.cerrar_si_se_puede(f_lineas)
        Utilidades.cerrar_si_se_puede(f_contacto)
        Utilidades.cerrar_si_se_puede(f_contactos)
        Utilidades.cerrar_si_se_puede(f_proyectos)
        Utilidades.cerrar_si_se_puede(f_ventas)
    End Sub

    Private Sub BtnLineas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub

    ''' <summary>
    ''' F1 opens the lines and Ctrl+P prints, each only while its button is enabled, so the
    ''' shortcuts follow the same state as the buttons.
    ''' </summary>
    Private Sub EditarSalidaBodega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Windows.Forms.Keys.F1
                If btnLineas.Enabled Then ver_lineas()
            Case Windows.Forms.Keys.P
                If e.Control Then
                    If btnImprimir.Enabled Then ver_reporte()
                End If
        End Select
    End Sub

    Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditar.Click
        Select Case CInt(cbbTipo.SelectedValue)

        End Select
    End Sub

    ''' <summary>
    ''' Opens the search window for the link the current type needs, reusing one that is already
    ''' open. The chosen item comes back through cliente_seleccionado, proyecto_seleccionado or
    ''' venta_seleccionada.
    ''' </summary>
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        Select Case CInt(cbbTipo.SelectedValue)
            Case SalidaBodega.TipoCobro.Proyecto
                If Not Utilidades.se_puede_abrir(f_proyectos) Then
                    f_proyectos = New BusquedaProyectos
                End If
                f_proyectos.Show()
                f_proyectos.Focus()
            Case SalidaBodega.TipoCobro.NoCobrada, SalidaBodega.TipoCobro.PorCobrar
                If Not Utilidades.se_puede_abrir(f_contactos) Then
                    f_contactos = New Gui.Contactos(True, Contactos.tipoContacto.Clientes)
                End If
                f_contactos.Show()
                f_contactos.Focus()
            Case SalidaBodega.TipoCobro.Cobrada
                If Not Utilidades.se_puede_abrir(f_ventas) Then
                    f_ventas = New BusquedaVentas
                End If
                f_ventas.Show()
                f_ventas.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Switching to Cobrada while lines exist asks for confirmation first. On No, the combo is put
    ''' back to the record's type with inicializado lowered, so this handler does not run again. On
    ''' Yes, the lines are deleted before the new type is applied.
    ''' </summary>
    Private Sub cbbTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbTipo.SelectedIndexChanged
        If inicializado Then
            If m_salida.total_lineas > 0 And CInt(cbbTipo.SelectedValue) = SalidaBodega.TipoCobro.Cobrada Then
                If DialogResult.No = MessageBox.Show("Al cambiar el tipo de salida se borrará el detalle, ¿desea continuar?",
                                Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                    inicializado = False
                    cbbTipo.SelectedValue = m_salida.tipo_cobro
                    inicializado = True
                    Return
                Else
                    m_salida.borrar_lineas()
                    lblTotalLineas.numero = m_salida.total_lineas
                End If
            End If
            cambiar_tipo()
        End If
    End Sub

    Private Sub cbbBodega_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbBodega.SelectedIndexChanged
        If inicializado Then
            m_salida.bodega = cbbBodega.SelectedValue
        End If
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ver_reporte()

    End Sub

    Private Sub cbbRubro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbRubro.SelectedIndexChanged
        If inicializado Then
            ' SelectedValue can be Nothing, so it goes through Utilidades.nz_integer; modificado
            ' marks the form as having unsaved changes.
            m_salida.rubro_proyecto = Utilidades.nz_integer(cbbRubro.SelectedValue)
            modificado = True
        End If

    End Sub

    ''' <summary>
    ''' Raised by the lines window: refreshes the line total and passes the change on to this form's
    ''' own listeners.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado
        lblTotalLineas.numero = m_salida.total_lineas
        OnActualizado(m_salida.id)
    End Sub

    ''' <summary>
    ''' Handles both the contact list and the single-contact editor. The untyped id is written
    ''' straight into the record, whose ref_contacto then supplies the displayed name.
    ''' </summary>
    Sub cliente_seleccionado(ByVal id) Handles f_contactos.Actualizado, f_contacto.Actualizado
        m_salida.contacto = id
        lblAsociacion.Text = m_salida.ref_contacto.nombre_completo
        modificado = True
    End Sub

    ''' <summary>
    ''' Receives a whole Proyecto and shows its codigo, whereas cambiar_tipo shows nombre_completo
    ''' for the same link.
    ''' </summary>
    Sub proyecto_seleccionado(ByVal proyecto As Proyecto) Handles f_proyectos.seleccionado
        m_salida.proyecto = proyecto.id
        lblAsociacion.Text = proyecto.codigo
        modificado = True
    End Sub

    ''' <summary>
    ''' For a saved record, picking a sale replaces the lines with the sale's lines at once; a new
    ''' record gets them when guardar inserts it.
    ''' </summary>
    Sub venta_seleccionada(ByVal id) Handles f_ventas.seleccionado
        m_salida.venta = id
        lblAsociacion.Text = m_salida.ref_venta.numero_y_fecha
        If Not nuevo_registro Then
            m_salida.borrar_lineas()
            m_salida.llenar_lineas_venta()
            lblTotalLineas.numero = m_salida.total_lineas
        End If
        modificado = True
    End Sub

    Private WithEvents ImpresionSalida As New PerpetuumSoft.Reporting.Components.InlineReportSlot

    ''' <summary>
    ''' Prepares the report from lineas_impresion using the salidas_bodega format. Header values
    ''' come from ImpresionSalida_GetReportParameter, and the preview opens in
    ''' ImpresionSalida_RenderCompleted. Any error is shown as a message, and the wait cursor is
    ''' reset either way.
    ''' </summary>
    Private Sub ver_reporte()
        Cursor = Cursors.WaitCursor

        Try
            Formato.preparar(ReportManager1, ImpresionSalida, m_salida.lineas_impresion, "salidas_bodega")
            ImpresionSalida.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Cursor = Cursors.Default
        End Try

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills the report header from the record. For a project exit (proyecto &gt; 0, since
    ''' Integer.MinValue means none), the project fields are filled and nombre is replaced by the
    ''' project's client.
    ''' </summary>
    Private Sub ImpresionSalida_GetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles ImpresionSalida.GetReportParameter
        e.Parameters("numero").Value = m_salida.numero
        e.Parameters("fecha").Value = m_salida.fecha_emision.ToString("dd/MM/yyyy")
        e.Parameters("tipo").Value = m_salida.nombre_tipo_cobro
        e.Parameters("observaciones").Value = m_salida.descripcion
        e.Parameters("bodega").Value = New Bodega(m_salida.bodega).nombre
        If IsNothing(m_salida.ref_contacto) Then
            e.Parameters("nombre").Value = ""
        Else
            e.Parameters("nombre").Value = m_salida.ref_contacto.nombre_completo
        End If
        If m_salida.proyecto > 0 Then
            e.Parameters("codigo_proyecto").Value = m_salida.ref_proyecto.codigo
            e.Parameters("descripcion_proyecto").Value = m_salida.ref_proyecto.descripcion
            e.Parameters("nombre").Value = m_salida.ref_proyecto.ref_cliente.nombre_completo
        Else
            e.Parameters("codigo_proyecto").Value = ""
            e.Parameters("descripcion_proyecto").Value = ""
        End If
    End Sub

    Private Sub ImpresionSalida_RenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImpresionSalida.RenderCompleted
        ' Shows the preview owned by this form and routes its Export action to exportar_excel.
        Dim _preview As New PreviewReport(ImpresionSalida)
        _preview.Icon = My.Resources.reportes

        AddHandler _preview.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        _preview.Show(Me)
    End Sub

    ''' <summary>
    ''' Marks the viewer's Export action as handled, then exports the report's Datos source through
    ''' Sesion.exportar_reporte under the title Salida Bodega.
    ''' </summary>
    Private Sub exportar_excel(ByVal sender As System.Object, ByVal e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Salida Bodega")
    End Sub
End Class
End Namespace
