' Creates or edits a non-resident ISR withholding record (a Retencion) that must be linked to a
' dollar purchase. The constructor builds a blank record or loads an existing one by id. Control
' events copy values into m only once inicializado is True, so filling the controls during
' construction does not write back. Saving checks the purchase link, number and emission date,
' inserts or updates m, then stores m.id in the purchase's retencion_isr and updates the purchase.
' Child windows for journal lines, project split, purchase search and purchase editing are reused
' while open, feed changes back through their events, and close with this form.
Imports DORSANIA.Dal.Pg
Namespace Gui
Public Class EditarRetencionIsrNoResidentes
    Inherits FormEdicion

    ''' <summary>
    ''' m is the record every handler writes into and guardar persists; m_compra is the linked
    ''' purchase, and Nothing there blocks saving.
    ''' </summary>
    Protected m As Retencion
    Protected m_compra As CompraDolares

    ''' <summary>
    ''' Integer.MinValue marks a new record: calling New() with no id runs inicializar, while
    ''' New(42) runs cargar_datos for id 42.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        InitializeComponent()
        Me.Size = New Size(710, 430)
        Me.id = id
        Me.nuevo_registro = (Me.id = Integer.MinValue)
        txtMonto.Formato = "$#,##0.00;($#,##0.00)"
        aplicar_permisos()
        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If
        ' Totals are refreshed only after m exists, because actualizar_totales reads from it.
        Me.actualizar_totales()

        Me.Text = m.titulo(nuevo_registro)
        Icon = My.Resources.compras
        ' inicializado is set last so that handlers raised while controls are being filled do not
        ' copy those values back into m.
        inicializado = True
    End Sub

    Private Sub inicializar()
        m = New Retencion()
        With m
            .tipo_documento = Retencion.tipos_documento.isr_no_residente
            .emision = Dal.Pg.Servidor.fecha
            ' The period list depends on m.emision, so emision is set first; fecha_contable then
            ' takes whatever period the combo selects by default.
            actualizar_periodos_iva()
            .fecha_contable = cbbPeriodoIva.SelectedValue
            txtEmision.Fecha = .emision
            .usuario = Dal.Pg.ConnString.usuario
            .fecha_operacion = Dal.Pg.Servidor.fecha
            .monto = 0
            .empresa = Sesion.empresa.id
        End With
        ' These Clear calls raise TextChanged, but from the constructor inicializado is still
        ' False, so m keeps its values.
        txtNumero.Clear()
        txtDescripcion.Clear()
        lblCompra.Text = String.Empty
        Me.nuevo_registro = True
        Me.Text = m.titulo(nuevo_registro)
    End Sub

    Protected Sub aplicar_permisos()
        ' Without the journal-entry permission, the group that shows journal totals is removed
        ' from the panel.
        If Not Permiso.permitido(Tarea.Tareas.PartidasContables) Then _
            flpDerecha.Controls.Remove(grTotalesPartida)
    End Sub

    Protected Sub cargar_datos()
        m = New Retencion(id)
        With m
            txtNumero.Text = .numero
            txtEmision.Text = .emision.ToString("dd/MM/yyyy")
            ' The periods are rebuilt from the loaded emission date before the stored
            ' fecha_contable is selected, so that value can be found in the list.
            actualizar_periodos_iva()
            cbbPeriodoIva.SelectedValue = .fecha_contable
            txtMonto.Numero = .monto
            txtDescripcion.Text = .concepto
            m_compra = .ref_compra_dolares()
            If Not IsNothing(m_compra) Then
                lblCompra.Text = m_compra.numero_completo & " " & m_compra.nombre
            End If
        End With
        ' Line buttons are enabled only for stored records; a new record gets them after its first
        ' successful save.
        btnLineasPartida.Enabled = True
        btnLineasProyectos.Enabled = True
    End Sub

    Protected Sub actualizar_totales()
        lblDebe.moneda = m.total_debe
        lblHaber.moneda = m.total_haber
        lblTotal.moneda = m.saldo
        lblTotalLineasPartida.numero = m.cantidad_lineas
        lblProyectos.numero = m.cantidad_lineas_proyectos
    End Sub

    Protected Sub ver_lineas_poliza()
        ' Both the permission and the enabled button are required, so F2 on an unsaved record does
        ' nothing.
        If Permiso.permitido(Tarea.Tareas.PartidasContables) AndAlso _
           btnLineasPartida.Enabled Then
            ' A window that is still open is reused; otherwise a new one is bound to the same m.
            If Not Utilidades.se_puede_abrir(f_lineas_poliza) Then f_lineas_poliza = New EditarLineasPoliza(m)
            f_lineas_poliza.Show()
            f_lineas_poliza.Focus()
        End If
    End Sub


    Protected Sub actualizar_periodos_iva()
        With cbbPeriodoIva
            ' ValueMember is fecha, so SelectedValue gives the period date that is stored in
            ' fecha_contable.
            .DataSource = LibroIva.periodos_validos(m.emision)
            .DisplayMember = "nombre"
            .ValueMember = "fecha"
        End With
    End Sub

#Region "Guardar"

    Private Sub ver_lineas_proyecto()
        If Me.btnLineasProyectos.Enabled Then
            ' The same reuse rule as the journal window applies to the project-split window.
            If Not Utilidades.se_puede_abrir(f_lineas_proyecto) Then f_lineas_proyecto = New RepartirEnProyectos(Me.m, True)
            f_lineas_proyecto.Show()
            f_lineas_proyecto.Focus()
        End If
    End Sub

    Protected Overrides Sub guardar()
        ' Checks run in order: purchase, then number, then emission date. The first one that fails
        ' shows a warning, focuses its control and stops the save.
        If IsNothing(m_compra) Then
            MessageBox.Show("Debe asociar una factura de compra en dólares.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnBuscar.Focus()
            Exit Sub
        End If
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Exit Sub
        End If
        ' Comparing with Nothing tests whether the Date still holds its default value.
        If m.emision = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Exit Sub
        End If

        Try
            If Me.nuevo_registro Then
                m.insert()
                ' After an insert the form takes the new id and switches to update mode, so later
                ' saves call update.
                Me.nuevo_registro = False
                Me.id = m.id
            Else
                m.update()
            End If
            ' The purchase is updated after the withholding so that a new record already has its
            ' id. If this step throws, the withholding stays saved.
            m_compra.retencion_isr = m.id
            m_compra.update()
            OnActualizado(m.id)
            Me.btnLineasProyectos.Enabled = True
            Me.btnLineasPartida.Enabled = True
            Me.reset(Me.btnLineasPartida)
            Me.Text = m.titulo(nuevo_registro)
            ' An open project-split window is told the amount still unassigned after the save.
            If Utilidades.se_puede_abrir(Me.f_lineas_proyecto) Then
                Me.f_lineas_proyecto.lblTotal.moneda = m.por_asignar_a_proyectos
            End If

            ' And evaluates both operands. The user is offered a journal review only when lines
            ' exist and the form was modified.
            If m.cantidad_lineas > 0 And Me.modificado Then
                If Windows.Forms.DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", Application.ProductName, MessageBoxButtons.YesNo) Then ver_lineas_poliza()
            End If
        Catch knex As MesCerradoException
            ' Both exception types leave the form open with its edits and show the message as a
            ' warning.
            MessageBox.Show(knex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

    Protected Sub txtNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m.numero = txtNumero.Text
            Me.Text = m.titulo(nuevo_registro)
        End If
    End Sub

    Protected Sub txtEmision_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEmision.Validated
        If inicializado Then
            ' Validated applies the date once the field is left, then rebuilds the valid periods
            ' for that date.
            m.emision = Me.txtEmision.Fecha
            actualizar_periodos_iva()
        End If
    End Sub

    Protected Sub txtDescripcion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m.concepto = Me.txtDescripcion.Text
        End If
    End Sub

    Protected Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Protected Sub EditarRetencionIsrNoResidentes_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Child windows that are still open are closed together with this form.
        Utilidades.cerrar_si_se_puede(f_lineas_poliza)
        Utilidades.cerrar_si_se_puede(f_lineas_proyecto)
        Utilidades.cerrar_si_se_puede(f_compra)
        Utilidades.cerrar_si_se_puede(f_buscar)
    End Sub

    Protected Sub EditarRetencionIsrNoResidentes_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F2 opens the journal lines and F4 opens the project split, under the same conditions as
        ' their buttons.
        If e.KeyCode = Keys.F2 Then ver_lineas_poliza()
        If e.KeyCode = Keys.F4 Then ver_lineas_proyecto()
    End Sub

    Protected Sub btnLineasPartida_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLineasPartida.Click
        ver_lineas_poliza()
    End Sub

    Protected Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        If Not Utilidades.se_puede_abrir(f_buscar) Then f_buscar = New BusquedaCompras(True, False, False)
        f_buscar.Show()
        f_buscar.Focus()
        AddHandler f_buscar.seleccionado, AddressOf compra_seleccionada
    End Sub

    Protected Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not IsNothing(m_compra) Then
            If Not Utilidades.se_puede_abrir(f_compra) Then f_compra = New EditarCompraDolares(m_compra.id)
            f_compra.Show()
            f_compra.Focus()
            AddHandler f_compra.Actualizado, AddressOf compra_actualizada
        End If
    End Sub

    Protected Sub btnQuitar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnQuitar.Click
        ' Removing the purchase marks the form modified; guardar refuses to save until another
        ' purchase is chosen.
        m_compra = Nothing
        lblCompra.Text = String.Empty
        modificado = True
    End Sub

    Protected Sub txtMonto_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMonto.Validated
        If inicializado Then
            m.monto = txtMonto.Numero
        End If
    End Sub

    Protected Sub cbbPeriodoIva_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbPeriodoIva.SelectedIndexChanged
        If inicializado Then
            ' Rebinding the combo in actualizar_periodos_iva can also raise this event, so
            ' fecha_contable follows the newly selected period.
            m.fecha_contable = cbbPeriodoIva.SelectedValue
        End If
    End Sub

    Private Sub btnLineasProyectos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLineasProyectos.Click
        ver_lineas_proyecto()
    End Sub

#Region "Hijas"

    ''' <summary>
    ''' Declaring these WithEvents lets the Handles clauses below follow each newly assigned window.
    ''' </summary>
    Protected WithEvents f_lineas_poliza As EditarLineasPoliza
    Private WithEvents f_lineas_proyecto As RepartirEnProyectos
    Protected WithEvents f_compra As EditarCompraDolares
    Protected WithEvents f_buscar As BusquedaCompras

    Protected Sub actualizar() Handles f_lineas_poliza.Actualizado
        Me.actualizar_totales()
    End Sub

    Protected Sub compra_actualizada(ByVal id As Object) Handles f_compra.Actualizado
        ' The purchase is reloaded from the returned id, and its name is copied into the
        ' withholding's nombre.
        m_compra = New CompraDolares(id)
        lblCompra.Text = m_compra.numero_completo & " " & m_compra.nombre
        m.nombre = m_compra.nombre
        modificado = True
    End Sub

    Protected Sub compra_seleccionada(ByVal id As Object) Handles f_buscar.seleccionado
        m_compra = New CompraDolares(id)
        lblCompra.Text = m_compra.numero_completo & " " & m_compra.nombre
        m.nombre = m_compra.nombre
        modificado = True
    End Sub

    Private Sub proyectosActualizado() Handles f_lineas_proyecto.Actualizado
        ' Only the project line count is refreshed here; the debit and credit totals are updated
        ' through the journal window's event.
        Me.lblProyectos.numero = m.cantidad_lineas_proyectos
    End Sub

#End Region

End Class
End Namespace
