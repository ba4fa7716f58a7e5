' A form for creating a new consignment return or editing an existing one, picked by whether the
' constructor gets a real id or the Integer.MinValue default. Each text box, the date box and the
' warehouse combo copy their value into m_devolucion as the user edits, but only once the
' inicializado flag is set. Saving validates the record, then inserts or updates it, and after the
' first insert opens the lines editor. Child forms for lines, contact search and contact editing
' raise Actualizado, which refreshes the line total or the chosen contact. Printing fills report
' parameters from the same record and opens a preview whose Export action runs a custom export.
Imports PerpetuumSoft.Reporting.Components
Imports DORSANIA.Gui

Namespace Gui
Public Class EditarDevolucionConsignacion
    Private m_devolucion As DevolucionConsignacion

    Private WithEvents f_lineas As EditarLineasDevolucionConsignacion
    Private WithEvents f_contactos As Contactos
    Private WithEvents f_contacto As EditarContacto

    ''' <summary>
    ''' cargarCbbs must run before inicializar or cargarDatos, because both set
    ''' cbbBodega.SelectedValue, and that needs the combo already bound to the warehouse list.
    ''' inicializado is set only at the end, so change events raised while the form loads do not
    ''' write into m_devolucion before it exists.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        InitializeComponent()
        Me.Size = New Size(730, 415)
        Me.CerrarButton = btnCerrar
        cargarCbbs()
        Me.id = id
        ' The second = is a comparison, so nuevo_registro is True exactly when id still holds the
        ' Integer.MinValue default.
        Me.nuevo_registro = id = Integer.MinValue
        If Me.nuevo_registro Then
            inicializar()
        Else
            cargarDatos()
        End If
        Me.Text = m_devolucion.ToString(nuevo_registro)
        Me.Icon = My.Resources.inventario
        inicializado = True
    End Sub

    ''' <summary>
    ''' Builds an unsaved record with the last used series, the next number in that series, the
    ''' server date, warehouse 0 and the current connection user, and shows these values in the
    ''' controls.
    ''' </summary>
    Private Sub inicializar()
        m_devolucion = New DevolucionConsignacion
        Me.nuevo_registro = True
        With m_devolucion
            .serie = DevolucionConsignacion.ultimaSerie
            txtSerie.Text = .serie
            .numero = DevolucionConsignacion.siguiente(m_devolucion.serie)
            txtNumero.Text = .numero
            .fecha_emision = txtFecha.Fecha
            .descripcion = txtDescripcion.Text
            ' The server date replaces the value taken from the date box just above, and it is
            ' then written back into the box.
            .fecha_emision = Dal.Pg.Servidor.fecha
            txtFecha.fecha = .fecha_emision
            .bodega = 0
            cbbBodega.SelectedValue = .bodega
            .usuario = Dal.Pg.ConnString.usuario
            .fecha_operacion = Dal.Pg.Servidor.fecha()
        End With
        Me.Text = m_devolucion.ToString(Me.nuevo_registro)
        Me.lblTotalLineas.numero = 0
        ' Opens the modal supplier search while the form is still being built; the choice comes
        ' back through cliente_seleccionado, which does not check inicializado.
        buscarContacto()
    End Sub

    ''' <summary>
    ''' Loads the stored record by id and shows its values. Lines and printing are enabled at once,
    ''' since the record already exists in the database.
    ''' </summary>
    Private Sub cargarDatos()
        m_devolucion = New DevolucionConsignacion(Me.id)
        btnLineas.Enabled = True
        btnGuardar.Enabled = False
        With m_devolucion
            txtSerie.Text = .serie
            txtNumero.Text = .numero
            txtFecha.fecha = .fecha_emision
            txtDescripcion.Text = .descripcion
            lblTotalLineas.numero = m_devolucion.total_lineas()
            cbbBodega.SelectedValue = .bodega
            lblContacto.Text = m_devolucion.ref_contacto.nombre_completo
            btnImprimir.Enabled = True
        End With
    End Sub
    Private Sub cargarCbbs()
        With cbbBodega
            .DataSource = Bodega.lista
            .ValueMember = "id"
            .DisplayMember = "nombre"
        End With
    End Sub
    ''' <summary>
    ''' Reuses an open lines window if there is one. Otherwise it opens one that is read-only when
    ''' the emission month is not allowed, and that is also told whether the record was printed.
    ''' </summary>
    Private Sub verLineas()
        Me.Cursor = Cursors.WaitCursor
        If Not Utilidades.se_puede_abrir(f_lineas) Then
            f_lineas = New EditarLineasDevolucionConsignacion(m_devolucion, Not MesAbierto.permitido(m_devolucion.fecha_emision), m_devolucion.impreso)
        End If
        f_lineas.Show()
        f_lineas.Focus()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub buscarContacto()
        If Not Utilidades.se_puede_abrir(f_contactos) Then
            f_contactos = New Contactos(True, Contactos.tipoContacto.Proveedores)
        End If
        f_contactos.ShowDialog(Me)
        f_contactos.Focus()
    End Sub

    ''' <summary>
    ''' Runs the checks in order and stops at the first failure, showing a message and moving focus.
    ''' A date equal to Nothing means the default DateTime value.
    ''' </summary>
    Private Function comprobar_datos() As Boolean
        If String.IsNullOrEmpty(m_devolucion.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return False
        ElseIf m_devolucion.fecha_emision = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFecha.Focus()
            Return False

        ElseIf Not Producto.hayConsignacion Then
            MessageBox.Show("No existen productos tipo consignación, agregue al menos uno para poder guardar el recibo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFecha.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' A first save inserts the record, takes its new id and opens the lines editor, and only then
    ''' is nuevo_registro cleared. Later saves update the record. A closed month, an already printed
    ''' record or a duplicate series and number shows a message; any other exception is not caught
    ''' here.
    ''' </summary>
    Protected Overrides Sub guardar()

        If comprobar_datos() Then
            Try
                If Me.nuevo_registro Then
                    m_devolucion.insert()
                    id = m_devolucion.id
                    btnLineas.Enabled = True
                Else
                    m_devolucion.update()
                End If
                OnActualizado(m_devolucion.id)
                Me.Text = m_devolucion.ToString(nuevo_registro)
                btnImprimir.Enabled = True
                reset(btnLineas)
                If nuevo_registro Then
                    Me.verLineas()
                    nuevo_registro = False
                End If
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As ImpresoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As Dal.LlaveDuplicadaException
                MessageBox.Show("La combinación de serie y número ya existe , por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNumero.Focus()
                txtNumero.SelectAll()
            End Try
        End If
    End Sub

#Region "Eventos del Formulario"

    ''' <summary>
    ''' Each field handler below checks inicializado, so events raised while controls are being
    ''' filled do not write back into the record.
    ''' </summary>
    Private Sub txtSerie_TextChanged(sender As Object, e As EventArgs) Handles txtSerie.TextChanged
        If inicializado Then
            m_devolucion.serie = Me.txtSerie.Text
        End If
    End Sub

    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_devolucion.numero = txtNumero.Text
            Me.Text = m_devolucion.ToString(nuevo_registro)
        End If
    End Sub
    Private Sub txtFecha_Validated(sender As Object, e As EventArgs) Handles txtFecha.Validated
        If inicializado Then
            m_devolucion.fecha_emision = Me.txtFecha.Fecha
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m_devolucion.descripcion = Me.txtDescripcion.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Closes the child forms this form opened, so none stays open after its parent record is gone.
    ''' </summary>
    Private Sub EditarDevolucionConsignacion_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Utilidades.cerrar_si_se_puede(f_lineas)
        Utilidades.cerrar_si_se_puede(f_contacto)
        Utilidades.cerrar_si_se_puede(f_contactos)
    End Sub

    Private Sub BtnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        verLineas()
    End Sub

    ''' <summary>
    ''' F1 opens the lines only when the Lines button is enabled, and Ctrl+P prints only when
    ''' printing is enabled, so the shortcuts obey the same rules as the buttons.
    ''' </summary>
    Private Sub EditarDevolucionConsignacion_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            If btnLineas.Enabled Then
                verLineas()
            End If
        ElseIf e.KeyCode = Keys.P AndAlso e.Control AndAlso btnImprimir.Enabled Then
            ver_reporte()
        End If
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        ' Integer.MinValue marks a record with no contact, and in that case there is nothing to
        ' edit.
        If Not m_devolucion.contacto = Integer.MinValue Then
            If Not Utilidades.se_puede_abrir(f_contacto) Then
                f_contacto = New EditarContacto(m_devolucion.contacto, "")
            End If
            f_contacto.Show()
            f_contacto.Focus()
        End If
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        buscarContacto()
    End Sub

    ''' <summary>
    ''' SelectedValue holds the id member of the chosen warehouse, converted to an integer.
    ''' </summary>
    Private Sub cbbBodega_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbBodega.SelectedIndexChanged
        If inicializado Then
            m_devolucion.bodega = CInt(cbbBodega.SelectedValue)
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ver_reporte()
    End Sub


#End Region

#Region "Eventos de Hijos"
    ''' <summary>
    ''' Raised by the lines editor; it reloads the line count and passes the change on with this
    ''' record's id.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado
        Me.lblTotalLineas.numero = m_devolucion.total_lineas()
        OnActualizado(m_devolucion.id)
    End Sub

    ''' <summary>
    ''' Serves both the search form and the contact editor. The id arrives as an Object and is
    ''' converted with CInt, and the form is marked as modified.
    ''' </summary>
    Public Sub cliente_seleccionado(id As Object) Handles f_contactos.Actualizado, f_contacto.Actualizado
        m_devolucion.contacto = CInt(id)
        lblContacto.Text = m_devolucion.ref_contacto.nombre_completo
        modificado = True
    End Sub
#End Region

#Region "Reportes"
    ''' <summary>
    ''' The preview does not open straight after Prepare; it opens in the RenderCompleted handler,
    ''' and the parameters are filled in the GetReportParameter handler.
    ''' </summary>
    Private WithEvents Impresion As New InlineReportSlot()
    Private Sub ver_reporte()
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The report is prepared with the record's print lines under the
            ' "devoluciones_consignacion" format. On any error the message is shown and the cursor
            ' is restored.
            Formato.preparar(Me.ReportManager1, Impresion, m_devolucion.lineas_impresion, "devoluciones_consignacion")
            Impresion.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ImpresionSalida_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) Handles Impresion.GetReportParameter
        e.Parameters("serie").Value = m_devolucion.serie
        e.Parameters("numero").Value = m_devolucion.numero
        ' A fixed pattern gives two-digit day and month and a four-digit year, whatever the system
        ' culture.
        e.Parameters("fecha").Value = m_devolucion.fecha_emision.ToString("dd/MM/yyyy")
        e.Parameters("observaciones").Value = m_devolucion.descripcion
        ' Builds a Bodega from the stored id only to print its name.
        e.Parameters("bodega").Value = (New Bodega(m_devolucion.bodega)).nombre
        e.Parameters("nombre").Value = m_devolucion.ref_contacto.nombre_completo
    End Sub

    Private Sub ImpresionSalida_RenderCompleted(sender As Object, e As EventArgs) Handles Impresion.RenderCompleted
        Dim formulario = New PreviewReport(Impresion)
        formulario.Icon = My.Resources.reportes
        ' Hooks the viewer's Export action so that exportar_excel runs in its place.
        AddHandler formulario.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        formulario.Show(Me)
    End Sub

    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        ' Setting Handled stops the viewer's own export; the "Datos" data source is exported
        ' through Sesion instead.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), "Exportado")
    End Sub
#End Region
End Class
End Namespace
