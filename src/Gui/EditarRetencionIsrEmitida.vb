' Edits an ISR withholding document that has to be linked to a purchase or expense before it can
' be saved. The constructor takes Integer.MinValue as "new record": it either builds a fresh
' Retencion through inicializar or loads an existing one through cargar_datos. After that, control
' events copy edits into m_retencion, but only once inicializado is True, so filling the controls
' during setup does not write back. guardar validates the header, inserts or updates the
' withholding, then stores its id on the linked Compra and updates that purchase. Child windows
' are kept in fields, reused while open, closed with this form, and their events refresh totals or
' the linked purchase.
Option Strict On
Option Explicit On
Namespace Gui
Public Class EditarRetencionIsrEmitida
    Inherits FormEdicion
    Protected m_retencion As Retencion
    Protected nit_modificado As Boolean
    Protected m_compra As Compra

    Protected WithEvents f_lineas_poliza As EditarLineasPoliza
    Private WithEvents f_lineas_proyecto As RepartirEnProyectos
    Protected WithEvents f_compra As EditarCompra
    Protected WithEvents f_gasto As EditarGasto
    Protected WithEvents f_buscar As BusquedaCompras
    Private f_imagen As SeleccionarImagen

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Size = New Drawing.Size(760, 475)
        Me.id = id
        ' The right side is a comparison, so the form is new exactly when no id was passed.
        nuevo_registro = id = Integer.MinValue
        txtMonto.Formato = Constantes.FMoneda

        ' Aplicar permisos
        aplicar_permisos()

        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If

        ' The totals and the title need m_retencion, so they must come after inicializar or
        ' cargar_datos; inicializado is set last so that handlers stay inert during setup.
        actualizar_totales()
        Text = m_retencion.titulo(nuevo_registro)
        Icon = My.Resources.compras
        inicializado = True
    End Sub

    Private Sub inicializar()
        m_retencion = New Retencion
        With m_retencion
            .tipo_documento = TiposDocumento.RetencionIsrEmitida 'No significa ningún documento
            .emision = Dal.Pg.Servidor.fecha
            ' The list of valid periods depends on .emision, so it has to be filled after emission
            ' is set; the next line then takes whichever period the combo selects after binding as
            ' the accounting date.
            actualizar_periodos_iva()
            .fecha_contable = CDate(cbbPeriodoIva.SelectedValue)
            txtEmision.fecha = .emision
            .usuario = Dal.Pg.ConnString.usuario
            .fecha_operacion = Dal.Pg.Servidor.fecha
            .monto = 0
            .empresa = Sesion.empresa.id
        End With
        txtNumero.Clear()
        txtDescripcion.Clear()
        lblCompra.Text = String.Empty
        nuevo_registro = True
        Text = m_retencion.titulo(nuevo_registro)
    End Sub

    ''' <summary>
    ''' Without the accounting-entries permission, the journal groups are removed from the panel
    ''' rather than disabled.
    ''' </summary>
    Protected Sub aplicar_permisos()
        If Not Permiso.permitido(Tarea.Tareas.PartidasContables) Then
            flpDerecha.Controls.Remove(grPartida)
            flpDerecha.Controls.Remove(grTotalesPartida)
        End If
    End Sub

    Protected Sub cargar_datos()
        m_retencion = New Retencion(id)

        'Encabezado
        With m_retencion
            txtNumero.Text = .numero
            txtEmision.Text = .emision.ToString("dd/MM/yyyy")
            actualizar_periodos_iva()
            ' The combo was just rebound from this record's emission date, so the stored
            ' accounting date can only be selected if it is among those valid periods.
            cbbPeriodoIva.SelectedValue = .fecha_contable
            txtMonto.numero = .monto
            txtDescripcion.Text = .concepto

            m_compra = .ref_compra
            lblCompra.Text = m_compra.numero_completo & " " & nz_string(m_compra.nombre)
        End With

        ' These actions need a saved record; a new form gets them only after a successful guardar.
        btnLineasPartida.Enabled = True
        btnImagen.Enabled = True
        btnVer.Enabled = True
        btnLineasProyectos.Enabled = True
    End Sub

    Protected Sub actualizar_totales()
        lblDebe.moneda = m_retencion.total_debe
        lblHaber.moneda = m_retencion.total_haber
        lblTotal.moneda = m_retencion.saldo
        lblTotalLineasPartida.numero = m_retencion.cantidad_lineas
        lblTotalLineasPartida.numero = m_retencion.cantidad_lineas
        lblProyectos.numero = m_retencion.cantidad_lineas_proyectos
    End Sub

    Protected Sub ver_lineas_poliza()
        ' The F2 key path reaches here without the button, so both the permission and the button
        ' state are checked again.
        If Permiso.permitido(Tarea.Tareas.PartidasContables) AndAlso btnLineasPartida.Enabled Then
            ' An existing journal-lines window is reused when se_puede_abrir allows it; otherwise
            ' a new one is created on the same m_retencion, so its edits change this record's
            ' totals.
            If Not se_puede_abrir(f_lineas_poliza) Then
                f_lineas_poliza = New EditarLineasPoliza(m_retencion)
            End If
            f_lineas_poliza.Show()
            f_lineas_poliza.Focus()
        End If
    End Sub

    Protected Sub actualizar_periodos_iva()
        With cbbPeriodoIva
            ' ValueMember "fecha" makes SelectedValue a date, which is later read with CDate into
            ' fecha_contable.
            .DataSource = LibroIva.periodos_validos(m_retencion.emision)
            .DisplayMember = "nombre"
            .ValueMember = "fecha"
        End With
    End Sub

    Private Sub ver_lineas_proyecto()
        If btnLineasProyectos.Enabled Then
            If Not se_puede_abrir(f_lineas_proyecto) Then
                f_lineas_proyecto = New RepartirEnProyectos(m_retencion, True)
            End If
            f_lineas_proyecto.Show()
            f_lineas_proyecto.Focus()
        End If
    End Sub

    Protected Overrides Sub guardar()
        ' The link is checked through the label, not m_compra, because btnQuitar empties the label
        ' but keeps the object; the checks run in order, and the first failure shows a message,
        ' focuses its control and saves nothing.
        If String.IsNullOrEmpty(lblCompra.Text) Then
            MessageBox.Show("Debe asociar una factura de compra.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnBuscar.Focus()
        ElseIf String.IsNullOrEmpty(m_retencion.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
        ElseIf m_retencion.emision = #12:00:00 AM# Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
        Else
            'Guardar encabezado
            Try
                ' Once Insert succeeds, nuevo_registro becomes False, so if the purchase update
                ' below fails, the next save goes through Update instead of inserting twice.
                If nuevo_registro Then
                    m_retencion.Insert()
                    nuevo_registro = False
                    id = CInt(id)
                Else
                    m_retencion.Update()
                End If
                ' m_retencion.id is only known after Insert, so linking the purchase has to follow
                ' the save.
                m_compra.retencion_isr = m_retencion.id
                m_compra.Update(True)
                OnActualizado(m_retencion.id)
                'Habilitar botones
                btnLineasPartida.Enabled = True
                reset(btnLineasPartida)
                btnLineasProyectos.Enabled = True
                btnImagen.Enabled = True
                btnVer.Enabled = True
                Text = m_retencion.titulo(nuevo_registro)
                'Si hubo cambios en el encabezado verificar las líneas de poliza
                If m_retencion.cantidad_lineas > 0 And modificado AndAlso DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", Application.ProductName, MessageBoxButtons.YesNo) Then
                    ver_lineas_poliza()
                End If
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Every change updates the number and the title, so the window caption follows the number as
    ''' it is typed.
    ''' </summary>
    Protected Sub txtNumero_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_retencion.numero = txtNumero.Text
            Text = m_retencion.titulo(nuevo_registro)
        End If
    End Sub

    ''' <summary>
    ''' Validated rather than TextChanged is used, so partial dates are not copied; rebinding the
    ''' periods can change the selection, which reaches fecha_contable through
    ''' cbbPeriodoIva_SelectedIndexChanged.
    ''' </summary>
    Protected Sub txtEmision_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtEmision.Validated
        If inicializado Then
            m_retencion.emision = txtEmision.Fecha
            actualizar_periodos_iva()
        End If
    End Sub

    Protected Sub txtDescripcion_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m_retencion.concepto = txtDescripcion.Text
        End If
    End Sub

    Protected Sub btnGuardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Each child window opened from this form is closed with it, so none stays bound to a record
    ''' that is no longer being edited.
    ''' </summary>
    Protected Sub EditarRetencionIsrEmitida_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_lineas_poliza)
        cerrar_si_se_puede(f_compra)
        cerrar_si_se_puede(f_gasto)
        cerrar_si_se_puede(f_buscar)
        cerrar_si_se_puede(f_imagen)
        cerrar_si_se_puede(f_lineas_proyecto)
    End Sub

    Protected Sub EditarRetencionIsrEmitida_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            ver_lineas_poliza()
        End If
    End Sub

    Protected Sub btnLineasPartida_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLineasPartida.Click
        ver_lineas_poliza()
    End Sub

    ''' <summary>
    ''' The search window reports its choice through seleccionado, handled by compra_seleccionada.
    ''' </summary>
    Protected Sub btnBuscar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBuscar.Click
        If Not se_puede_abrir(f_buscar) Then
            f_buscar = New BusquedaCompras(False, False, False)
        End If
        f_buscar.Show()
        f_buscar.Focus()
        AddHandler f_buscar.seleccionado, AddressOf compra_seleccionada
    End Sub

    ''' <summary>
    ''' es_compra decides whether the linked document opens in the purchase editor or the expense
    ''' editor; both report saves through compra_actualizada.
    ''' </summary>
    Protected Sub btnEditar_Click(ByVal sender As Object, ByVal e As EventArgs)
        If Not m_compra Is Nothing Then
            If m_compra.es_compra Then
                If Not se_puede_abrir(f_compra) Then
                    f_compra = New EditarCompra(m_compra.id)
                End If
                f_compra.Show()
                f_compra.Focus()
                AddHandler f_compra.Actualizado, New IFormHijo.ActualizadoEventHandler(AddressOf compra_actualizada)
            Else
                If Not se_puede_abrir(f_gasto) Then
                    f_gasto = New EditarGasto(m_compra.id)
                End If
                f_gasto.Show()
                f_gasto.Focus()
                AddHandler f_gasto.Actualizado, New IFormHijo.ActualizadoEventHandler(AddressOf compra_actualizada)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the in-memory purchase is unlinked and nothing is written here; the empty label then
    ''' blocks guardar until another purchase is chosen.
    ''' </summary>
    Protected Sub btnQuitar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnQuitar.Click
        If m_compra IsNot Nothing Then
            m_compra.retencion_isr = Integer.MinValue
        End If
        lblCompra.Text = String.Empty
        modificado = True
    End Sub

    Protected Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If inicializado Then
            m_retencion.monto = txtMonto.Numero
        End If
    End Sub

    Protected Sub cbbPeriodoIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbPeriodoIva.SelectedIndexChanged
        If inicializado Then
            m_retencion.fecha_contable = CDate(cbbPeriodoIva.SelectedValue)
        End If
    End Sub

    Private Sub btnImagen_Click(sender As Object, e As EventArgs) Handles btnImagen.Click
        If Not se_puede_abrir(f_imagen) Then
            f_imagen = New SeleccionarImagen(m_retencion, SeleccionarImagen.tipoImagen.PDF)
        End If
        f_imagen.Show()
        f_imagen.Focus()
    End Sub


    ''' <summary>
    ''' If the stored file cannot be found, the selector opens instead so that a PDF can be
    ''' attached.
    ''' </summary>
    Private Sub btnVer_Click(sender As Object, e As EventArgs) Handles btnVer.Click
        Try
            Sesion.verImagen(m_retencion)
        Catch ex As IO.FileNotFoundException
            If Not se_puede_abrir(f_imagen) Then
                f_imagen = New SeleccionarImagen(m_retencion, SeleccionarImagen.tipoImagen.PDF)
            End If
            f_imagen.Show()
            f_imagen.Focus()
        End Try
    End Sub

    Private Sub btnLineasProyectos_Click(sender As Object, e As EventArgs) Handles btnLineasProyectos.Click
        ver_lineas_proyecto()
    End Sub

    ''' <summary>
    ''' Journal-line edits change the debit, credit, balance and line counts, so all totals are
    ''' recomputed.
    ''' </summary>
    Protected Sub actualizar() Handles f_lineas_poliza.Actualizado
        actualizar_totales()
    End Sub

    ''' <summary>
    ''' The purchase is reloaded by id to show its saved values, and its name is copied onto the
    ''' withholding; modificado makes the next save offer a journal review.
    ''' </summary>
    Protected Sub compra_actualizada(ByVal id As Object) Handles f_compra.Actualizado, f_gasto.Actualizado
        m_compra = New Compra(CInt(id))
        lblCompra.Text = m_compra.numero_completo & " " & m_compra.nombre
        m_retencion.nombre = m_compra.nombre
        modificado = True
    End Sub

    ''' <summary>
    ''' Same steps as compra_actualizada, but for a purchase picked in the search window.
    ''' </summary>
    Protected Sub compra_seleccionada(ByVal id As Object) Handles f_buscar.seleccionado
        m_compra = New Compra(CInt(id))
        lblCompra.Text = m_compra.numero_completo & " " & m_compra.nombre
        m_retencion.nombre = m_compra.nombre
        modificado = True
    End Sub

    ''' <summary>
    ''' Only the project line count is refreshed, since the project distribution does not change the
    ''' journal totals.
    ''' </summary>
    Private Sub proyectosActualizado() Handles f_lineas_proyecto.Actualizado
        lblProyectos.numero = m_retencion.cantidad_lineas_proyectos
    End Sub


End Class
End Namespace
