' Edits a Retencion record and links it to one Compra or one Venta. The constructor loads or
' initializes m, and only afterwards sets inicializado, so the control event handlers copy user
' edits into m only from then on. guardar validates, saves m, then writes m.id into the linked
' document's retencion_isr, first saving any document unlinked by btnQuitar. The search and edit
' windows report back through their events, which reload m_compra or m_venta and set modificado.
' The EditarLineasPoliza, RepartirEnProyectos and SeleccionarImagen windows all receive m and are
' closed together with this form.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Namespace Gui
Public Class EditarRetencionIsr
    Inherits FormEdicion
    Protected m As Retencion
    Protected nit_modificado As Boolean
    ''' <summary>
    ''' Linked document when tipo_documento is RetencionIvaEmitida or RetencionIsrEmitida; the other
    ''' types use m_venta. guardar reads whichever one applies.
    ''' </summary>
    Protected m_compra As Compra
    Protected m_venta As Venta
    Protected WithEvents f_lineas_poliza As EditarLineasPoliza
    Private WithEvents f_lineas_proyecto As RepartirEnProyectos
    Protected WithEvents f_compra As EditarCompra
    Protected WithEvents f_gasto As EditarGasto
    Protected WithEvents f_buscarc As BusquedaCompras
    Protected WithEvents f_venta As EditarVentaOperacion
    Protected WithEvents f_buscarv As BusquedaVentas
    Private f_imagen As SeleccionarImagen
    ''' <summary>
    ''' Document whose link btnQuitar cleared in memory. It waits here until guardar persists it,
    ''' and guardar then resets it to Nothing.
    ''' </summary>
    Private m_compra_quitada As Compra
    Private m_venta_quitada As Venta
    ''' <summary>
    ''' Integer.MinValue, the default, means a new record. inicializado is set last, so the
    ''' TextChanged and Validated handlers fired while the fields are being filled do not write back
    ''' into m.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        InitializeComponent()
        Size = New Size(705, 440)
        Me.id = id
        nuevo_registro = (id = Integer.MinValue)
        txtMonto.Formato = Constantes.FMoneda


        aplicar_permisos()
        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If
        actualizar_totales()
        Me.Text = m(nuevo_registro)
        Icon = My.Resources.Compras
        inicializado = True

    End Sub
    ''' <summary>
    ''' New records start as RetencionIsrRecibida, which guardar links to a Venta.
    ''' actualizar_periodos_iva must run after .emision is set, because it lists periods for
    ''' m.emision. fecha_contable then takes whatever period the combo selected first.
    ''' </summary>
    Private Sub inicializar()
        Me.m = New Retencion(Integer.MinValue)
        With m
            .tipo_documento = TiposDocumento.RetencionIsrRecibida
            .emision = Servidor.fecha()
            actualizar_periodos_iva()
            .fecha_contable = cbbPeriodoIva.SelectedValue
            txtEmision.set_fecha(.emision)
            .usuario = ConnString.usuario
            .fecha_operacion = Servidor.fecha()
            .monto = 0
            .empresa = Sesion.empresa.id
        End With

        txtNumero.Clear()
        txtDescripcion.Clear()
        lblDocumento.Text = String.Empty
        nuevo_registro = True
        Me.Text = m(nuevo_registro)
    End Sub
    ''' <summary>
    ''' Without PartidasContables permission, the totals group is removed from the panel rather than
    ''' hidden.
    ''' </summary>
    Protected Sub aplicar_permisos()
        If Not Permiso.permitido(Tarea.Tareas.PartidasContables) Then
            flpDerecha.Controls.Remove(grTotalesPartida)
        End If
    End Sub
    ''' <summary>
    ''' The Retencion constructor loads the record by id. The combo is rebound for the loaded
    ''' emision before fecha_contable is selected, so the saved period is among the valid ones.
    ''' lblDocumento is filled only when a linked document exists, and guardar relies on that label.
    ''' </summary>
    Protected Sub cargar_datos()
        m = New Retencion(id)
        With m
            txtNumero.Text = .numero
            txtEmision.Text = .emision.ToString("dd/MM/yyyy")
            actualizar_periodos_iva()
            cbbPeriodoIva.SelectedValue = .fecha_contable
            txtMonto.set_numero(.monto)
            txtDescripcion.Text = .concepto

            If m.tipo_documento = TiposDocumento.RetencionIvaEmitida Or m.tipo_documento = TiposDocumento.RetencionIsrEmitida Then
                m_compra = .ref_compra
                If Not IsNothing(m_compra) Then
                    lblDocumento.Text = m_compra.numero_completo & " " & Utilidades.nz_string(m_compra.nombre)
                End If
            Else
                m_venta = .ref_venta
                If Not IsNothing(m_venta) Then
                    lblDocumento.Text = m_venta.numero_completo(False) & " " & Utilidades.nz_string(m_venta.nombre)
                End If
            End If

        End With
        ' These buttons are enabled only for stored records. For new ones, guardar enables them
        ' after the first insert.
        btnLineasPartida.Enabled = True
        btnImagen.Enabled = True
        btnVer.Enabled = True
        btnLineasProyectos.Enabled = True
    End Sub
    ''' <summary>
    ''' Copies the totals and line counts from m into the labels. It runs after loading and whenever
    ''' the lines window reports a change.
    ''' </summary>
    Protected Sub actualizar_totales()
        lblDebe.moneda = m.total_debe
        lblHaber.moneda = m.total_haber
        lblTotal.moneda = m.saldo
        lblTotalLineasPartida.numero = m.cantidad_lineas
        lblProyectos.numero = m.cantidad_lineas_proyectos

    End Sub
    Protected Sub ver_lineas_poliza()
        ' btnLineasPartida is enabled only once the record is stored, so this opens nothing for an
        ' unsaved retention, even from F2.
        If Permiso.permitido(Tarea.Tareas.PartidasContables) AndAlso btnLineasPartida.Enabled Then
            ' A new window is created only when se_puede_abrir returns False for the current
            ' field. Otherwise the existing instance is shown and focused again.
            If Not Utilidades.se_puede_abrir(f_lineas_poliza) Then
                f_lineas_poliza = New EditarLineasPoliza(m)
            End If
            f_lineas_poliza.Show()
            f_lineas_poliza.Focus()
        End If
    End Sub
    Protected Sub actualizar_periodos_iva()
        With cbbPeriodoIva
            ' The valid periods depend on the emission date, so any change to m.emision needs this
            ' rebinding.
            .DataSource = LibroIva.periodos_validos(m.emision)
            .DisplayMember = "nombre"
            .ValueMember = "fecha"
        End With
    End Sub
    Private Sub ver_lineas_proyecto()
        If btnLineasProyectos.Enabled Then
            If Not Utilidades.se_puede_abrir(f_lineas_proyecto) Then
                f_lineas_proyecto = New RepartirEnProyectos(m, True)
            End If
            f_lineas_proyecto.Show()
            f_lineas_proyecto.Focus()
        End If
    End Sub
    ''' <summary>
    ''' aplica validaciones y guarda el objeto Retencion
    ''' </summary>
    Protected Overrides Sub guardar()
        ' A non-empty lblDocumento is the guard that m_compra or m_venta is set. It is cleared by
        ' btnQuitar and filled only when a document is loaded or chosen, so the assignment to
        ' retencion_isr further down has an object to use.
        If String.IsNullOrEmpty(lblDocumento.Text) Then
            MessageBox.Show("Debe asociar una factura.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            btnBuscar.Focus()
            Return
        End If
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtNumero.Focus()
            Return
        End If


        ' For a Date, Nothing is its default value, so an unset emision stops the save here.
        If m.emision = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtEmision.Focus()
            Return
        End If

        Try
            If nuevo_registro Then
                m.insert()

                nuevo_registro = False
                ' Keeps the form's id in step with the key assigned by the insert, so later saves
                ' take the update path.
                id = m.id
            Else
                m.update()
            End If
            ' The removed document is saved before the current one. If the same document was
            ' removed and then chosen again, its link is first cleared and then set back to m.id,
            ' so it ends up linked.
            If m_compra_quitada IsNot Nothing Then
                m_compra_quitada.update(True, False)
                m_compra_quitada = Nothing
            End If
            If m_venta_quitada IsNot Nothing Then
                m_venta_quitada.update(True)
                m_venta_quitada = Nothing
            End If
            ' The document type picks the link. Both emitted types write into a Compra, and every
            ' other type writes into a Venta. The field set is retencion_isr in both cases.
            If m.tipo_documento = TiposDocumento.RetencionIvaEmitida Or m.tipo_documento = TiposDocumento.RetencionIsrEmitida Then
                m_compra.retencion_isr = m.id
                m_compra.update(True, False)
            Else
                m_venta.retencion_isr = m.id
                m_venta.update(True)
            End If

            OnActualizado(m.id)

            btnLineasPartida.Enabled = True
            reset(btnLineasPartida)
            btnImagen.Enabled = True
            btnLineasProyectos.Enabled = True
            btnVer.Enabled = True
            Me.Text = m(nuevo_registro)
            ' An open project window gets the new amount still to be assigned.
            If Utilidades.se_puede_abrir(f_lineas_proyecto) Then
                f_lineas_proyecto.lblTotal.moneda = m.por_asignar_a_proyectos
            End If
            ' The review prompt appears only when journal lines already exist and something
            ' changed. For example, choosing a new document sets modificado.
            If m.cantidad_lineas > 0 And modificado Then
                If DialogResult.Yes = MessageBox.Show("El documento ha cambiado ¿desea revisar la partida?", Application.ProductName, MessageBoxButtons.YesNo) Then
                    ver_lineas_poliza()
                End If
            End If
        Catch ex As LlaveDuplicadaException
            MessageBox.Show("El número de retención ya existe.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtNumero.Focus()
            txtNumero.SelectAll()
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub
    Protected Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m.numero = txtNumero.Text
            Me.Text = m(nuevo_registro)
        End If
    End Sub
    ''' <summary>
    ''' Runs on Validated rather than on every keystroke. Rebinding the combo can move its
    ''' selection, and cbbPeriodoIva_SelectedIndexChanged then copies that into m.fecha_contable.
    ''' </summary>
    Protected Sub txtEmision_Validated(sender As Object, e As EventArgs) Handles txtEmision.Validated
        If inicializado Then
            m.emision = Me.txtEmision.Fecha
            actualizar_periodos_iva()
        End If
    End Sub
    Protected Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m.concepto = txtDescripcion.Text
        End If
    End Sub
    Protected Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
    ''' <summary>
    ''' Closes every child window opened from this form, so none keeps working on a Retencion whose
    ''' editor is gone.
    ''' </summary>
    Protected Sub EditarRetencionIsr_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_lineas_poliza)
        Utilidades.cerrar_si_se_puede(f_compra)
        Utilidades.cerrar_si_se_puede(f_gasto)
        Utilidades.cerrar_si_se_puede(f_buscarc)
        Utilidades.cerrar_si_se_puede(f_imagen)
        Utilidades.cerrar_si_se_puede(f_venta)
        Utilidades.cerrar_si_se_puede(f_buscarv)
        Utilidades.cerrar_si_se_puede(f_lineas_proyecto)
    End Sub
    Protected Sub EditarRetencionIsr_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F2 Then
            ver_lineas_poliza()
        End If
        If (e.KeyCode = Keys.F4) Then
            ver_lineas_proyecto()
        End If
    End Sub
    Protected Sub btnLineasPartida_Click(sender As Object, e As EventArgs) Handles btnLineasPartida.Click
        ver_lineas_poliza()
    End Sub
    ''' <summary>
    ''' Only RetencionIsrEmitida searches purchases, and every other type searches sales. The chosen
    ''' id comes back through compra_seleccionada or venta_seleccionada.
    ''' </summary>
    Protected Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        If m.tipo_documento = TiposDocumento.RetencionIsrEmitida Then
            If Not Utilidades.se_puede_abrir(f_buscarc) Then
                f_buscarc = New BusquedaCompras(False, False, False)
            End If
            f_buscarc.Show()
            f_buscarc.Focus()
            AddHandler f_buscarc.seleccionado, AddressOf compra_seleccionada
        Else
            If Not Utilidades.se_puede_abrir(f_buscarv) Then
                f_buscarv = New BusquedaVentas()
            End If
            f_buscarv.Show()
            f_buscarv.Focus()
            AddHandler f_buscarv.seleccionado, AddressOf venta_seleccionada
        End If
    End Sub

    ''' <summary>
    ''' A purchase opens in EditarCompra or EditarGasto depending on es_compra. Both report back
    ''' through compra_actualizada.
    ''' </summary>
    Protected Sub btnEditar_Click(sender As Object, e As EventArgs)
        If m.tipo_documento = TiposDocumento.RetencionIsrEmitida Then
            If m_compra IsNot Nothing Then
                If m_compra.es_compra Then
                    If Not Utilidades.se_puede_abrir(f_compra) Then
                        f_compra = New EditarCompra(m_compra.id)
                    End If
                    f_compra.Show()
                    f_compra.Focus()
                    AddHandler f_compra.Actualizado, AddressOf compra_actualizada
                Else
                    If Not Utilidades.se_puede_abrir(f_gasto) Then
                        f_gasto = New EditarGasto(m_compra.id)
                    End If
                    f_gasto.Show()
                    f_gasto.Focus()
                    AddHandler f_gasto.Actualizado, AddressOf compra_actualizada
                End If
            End If
        Else
            If m_venta IsNot Nothing Then
                If Not Utilidades.se_puede_abrir(f_venta) Then
                    f_venta = New EditarVentaOperacion(m_venta.id, False)
                End If
                f_venta.Show()
                f_venta.Focus()
                AddHandler f_venta.Actualizado, AddressOf venta_actualizada

            End If

        End If
    End Sub
    ''' <summary>
    ''' Unlinking happens only in memory. Integer.MinValue marks the absence of a retention, and the
    ''' change is persisted by the next successful guardar. Clearing lblDocumento makes guardar
    ''' refuse to save until another document is chosen.
    ''' </summary>
    Protected Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        If m.tipo_documento = TiposDocumento.RetencionIsrEmitida Then
            If m_compra IsNot Nothing Then
                m_compra.retencion_isr = Integer.MinValue
                m_compra_quitada = m_compra
            End If

        Else
            If m_venta IsNot Nothing Then
                m_venta.retencion_isr = Integer.MinValue
                m_venta_quitada = m_venta
            End If

        End If
        lblDocumento.Text = String.Empty
        proyectosActualizado()
        modificado = True
    End Sub
    Protected Sub txtMonto_Validated(sender As Object, e As EventArgs) Handles txtMonto.Validated
        If inicializado Then
            m.monto = txtMonto.Numero
        End If

    End Sub
    Protected Sub cbbPeriodoIva_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbPeriodoIva.SelectedIndexChanged
        If inicializado Then
            m.fecha_contable = cbbPeriodoIva.SelectedValue
        End If
    End Sub

    Private Sub btnImagen_Click(sender As Object, e As EventArgs) Handles btnImagen.Click
        If Not Utilidades.se_puede_abrir(f_imagen) Then
            f_imagen = New SeleccionarImagen(m, SeleccionarImagen.tipoImagen.PDF)
        End If
        f_imagen.Show()
        f_imagen.Focus()
    End Sub

    Private Sub btnVer_Click(sender As Object, e As EventArgs) Handles btnVer.Click
        Try
            Sesion.verImagen(m)
        Catch ex As IO.FileNotFoundException
            If Not Utilidades.se_puede_abrir(f_imagen) Then
                f_imagen = New SeleccionarImagen(m, SeleccionarImagen.tipoImagen.PDF)
            End If
            f_imagen.Show()
            f_imagen.Focus()
        End Try
    End Sub
    Private Sub btnLineasProyectos_Click(sender As Object, e As EventArgs) Handles btnLineasProyectos.Click
        ver_lineas_proyecto()
    End Sub

    Protected Sub actualizar() Handles f_lineas_poliza.Actualizado
        actualizar_totales()
    End Sub

    ''' <summary>
    ''' Reloads the purchase by id so the label and m.nombre reflect the edited document. It also
    ''' sets modificado, so guardar may offer to review the lines.
    ''' </summary>
    Protected Sub compra_actualizada(ByVal id) Handles f_compra.Actualizado, f_gasto.Actualizado
        m_compra = New Compra(id)
        lblDocumento.Text = m_compra.numero_completo & " " & m_compra.nombre
        m.nombre = m_compra.nombre
        modificado = True
    End Sub

    Protected Sub compra_seleccionada(ByVal id As Object) Handles f_buscarc.seleccionado
        m_compra = New Compra(id)
        lblDocumento.Text = m_compra.numero_completo & " " & m_compra.nombre
        m.nombre = m_compra.nombre
        modificado = True
    End Sub

    ''' <summary>
    ''' Unlike the purchase handlers, both sale handlers also refresh the project line count.
    ''' </summary>
    Protected Sub venta_actualizada(ByVal id) Handles f_venta.Actualizado
        m_venta = New Venta(id)
        lblDocumento.Text = m_venta.numero_completo(False) & " " & m_venta.nombre
        m.nombre = m_venta.nombre
        proyectosActualizado()
        modificado = True
    End Sub
    Protected Sub venta_seleccionada(ByVal id As Object) Handles f_buscarv.seleccionado
        m_venta = New Venta(id)
        lblDocumento.Text = m_venta.numero_completo(False) & " " & m_venta.nombre
        m.nombre = m_venta.nombre
        proyectosActualizado()
        modificado = True
    End Sub
    ''' <summary>
    ''' Refreshes only the project count. The other totals are refreshed through actualizar_totales.
    ''' </summary>
    Private Sub proyectosActualizado() Handles f_lineas_proyecto.Actualizado
        lblProyectos.numero = m.cantidad_lineas_proyectos

    End Sub

End Class
End Namespace
