' Edits one consignment receipt, held in m_recibo, which every handler reads and writes. The
' constructor either builds a new receipt with the next series and number, or loads an existing
' one by id. Control change handlers copy values back only once inicializado is True, so filling
' the controls during loading does not write them back. Saving validates, then inserts or updates.
' Child forms for lines, contact search and contact editing report changes through their
' Actualizado events. Printing prepares a report whose preview is opened when rendering completes.
Imports PerpetuumSoft.Reporting.Export.Pdf
Imports PerpetuumSoft.Framework.Drawing
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Export
Imports PerpetuumSoft.Reporting.DOM
Imports DORSANIA.Dal
Imports PerpetuumSoft.Reporting.Windows.Forms

Namespace Gui
Public Class EditarReciboConsignacion
    Inherits FormEdicion
    ''' <summary>
    ''' Created in inicializar or cargarDatos before any handler can run, so handlers never see it
    ''' as Nothing.
    ''' </summary>
    Dim m_recibo As ReciboConsignacion

    ''' <summary>
    ''' An id of Int32.MinValue means a new receipt. cargarCbbs must run before either path because
    ''' both set cbbBodega.SelectedValue, which needs the data source. inicializado is set last so
    ''' that change events raised while filling controls are ignored.
    ''' </summary>
    Public Sub New(Optional ByVal id As Int32 = Int32.MinValue)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Me.Size = New Drawing.Size(730, 415)

        Me.CerrarButton = btnCerrar
        cargarCbbs()
        Me.id = id
        nuevo_registro = (id = Int32.MinValue)
        If nuevo_registro Then
            inicializar()
        Else
            cargarDatos()
        End If
        Me.Text = m_recibo.text(nuevo_registro)
        Me.Icon = My.Resources.inventario
        inicializado = True
    End Sub

    ''' <summary>
    ''' Declared WithEvents so their Actualizado events reach actualizar and cliente_seleccionado.
    ''' </summary>
    Private WithEvents f_lineas As EditarLineasReciboConsignacion
    Private WithEvents f_contactos As Contactos
    Private WithEvents f_contacto As EditarContacto

    ''' <summary>
    ''' The series is the last one used, and the number is the next one for that series. The
    ''' emission date ends up as the server date, not the control's initial value. The supplier
    ''' search opens modally at the end, so a contact can be chosen before the form is first shown.
    ''' </summary>
    Private Sub inicializar()
        m_recibo = New ReciboConsignacion(Int32.MinValue)
        nuevo_registro = True

        With m_recibo
            .serie = ReciboConsignacion.ultimaSerie()
            txtSerie.Text = .serie
            .numero = ReciboConsignacion.siguiente(m_recibo.serie)
            txtNumero.Text = .numero
            .fecha_emision = txtFecha.Fecha
            .descripcion = txtDescripcion.Text
            .fecha_emision = Dal.Pg.Servidor.fecha()
            txtFecha.fecha = .fecha_emision
            .bodega = 0
            cbbBodega.SelectedValue = .bodega
            .usuario = Dal.Pg.ConnString.usuario
            .fecha_operacion = Dal.Pg.Servidor.fecha
        End With
        Me.Text = m_recibo.text(nuevo_registro)
        lblTotalLineas.numero = 0

        buscarContacto()
    End Sub

    ''' <summary>
    ''' The record already exists, so lines and printing are enabled at once. The total label shows
    ''' monto here, while actualizar later shows total.
    ''' </summary>
    Private Sub cargarDatos()
        m_recibo = New ReciboConsignacion(id)
        btnLineas.Enabled = True
        btnGuardar.Enabled = False

        With m_recibo
            txtSerie.Text = .serie
            txtNumero.Text = .numero
            txtFecha.fecha = .fecha_emision
            txtDescripcion.Text = .descripcion
            lblTotalLineas.numero = m_recibo.totalLineas
            cbbBodega.SelectedValue = .bodega
            lblContacto.Text = m_recibo.ref_contacto.nombre_completo
            lblTotal.moneda = m_recibo.monto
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
    ''' Reuses the open lines window when se_puede_abrir allows it. Otherwise it creates one and
    ''' passes two flags: whether MesAbierto rejects the emission date, and whether the receipt is
    ''' already printed.
    ''' </summary>
    Private Sub verLineas()
        MyBase.Cursor = Cursors.WaitCursor
        If Not se_puede_abrir(f_lineas) Then
            f_lineas = New EditarLineasReciboConsignacion(m_recibo, Not MesAbierto.permitido(m_recibo.fecha_emision), m_recibo.impreso)
        End If
        f_lineas.Show()
        f_lineas.Focus()
        MyBase.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Opens the contact list in selection mode, limited to suppliers. ShowDialog blocks until it
    ''' closes, and the chosen id arrives through cliente_seleccionado.
    ''' </summary>
    Private Sub buscarContacto()
        If Not se_puede_abrir(f_contactos) Then
            f_contactos = New Contactos(True, Contactos.tipoContacto.Proveedores)
        End If
        f_contactos.ShowDialog(Me)
        f_contactos.Focus()
    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure. Each failure shows a message, moves focus
    ''' and returns False. The last check does not look at this receipt; it requires at least one
    ''' consignment product to exist.
    ''' </summary>
    Private Function comprobar_datos() As Boolean
        If String.IsNullOrEmpty(m_recibo.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return False
        End If

        If m_recibo.fecha_emision = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFecha.Focus()
            Return False
        End If

        If Not Producto.hayConsignacion Then
            MessageBox.Show("No existen productos tipo consignación, agregue al menos uno para poder guardar el recibo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFecha.Focus()
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Exceptions other than the three caught below propagate to the caller.
    ''' </summary>
    Protected Overrides Sub guardar()
        If Not comprobar_datos() Then
            Exit Sub
        End If
        Try
            If nuevo_registro Then
                m_recibo.insert()
                ' The id is read back from the record after insert, so later updates and
                ' OnActualizado use the stored key.
                id = m_recibo.id
                btnLineas.Enabled = True
            Else
                m_recibo.update()
            End If
            OnActualizado(m_recibo.id)
            Me.Text = m_recibo.text(nuevo_registro)
            btnImprimir.Enabled = True
            reset(btnLineas)
            ' For a new receipt, the lines window opens automatically. nuevo_registro flips only
            ' afterwards, so the next save takes the update path.
            If nuevo_registro Then
                verLineas()
                nuevo_registro = False
            End If
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As ImpresoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex2 As Dal.LlaveDuplicadaException
            MessageBox.Show("La combinación de serie y número ya existe , por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            txtNumero.SelectAll()
        End Try
    End Sub

    Private Sub txtSerie_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSerie.TextChanged
        If inicializado Then
            m_recibo.serie = txtSerie.Text
        End If
    End Sub

    ''' <summary>
    ''' Also refreshes the title, which includes the number.
    ''' </summary>
    Private Sub txtNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_recibo.numero = txtNumero.Text
            Me.Text = m_recibo.text(nuevo_registro)
        End If
    End Sub

    ''' <summary>
    ''' Copies the date only on Validated, not on each keystroke.
    ''' </summary>
    Private Sub txtFecha_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha.Validated
        If inicializado Then
            m_recibo.fecha_emision = txtFecha.Fecha
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m_recibo.descripcion = txtDescripcion.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Closes the child windows with this form so none stays open on a receipt that is no longer
    ''' being edited.
    ''' </summary>
    Private Sub EditarReciboConsignacion_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_lineas)
        cerrar_si_se_puede(f_contacto)
        cerrar_si_se_puede(f_contactos)
    End Sub

    Private Sub BtnLineas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLineas.Click
        verLineas()
    End Sub

    ''' <summary>
    ''' The shortcuts check the same Enabled state as their buttons, so F1 and Ctrl+P cannot bypass
    ''' them.
    ''' </summary>
    Private Sub EditarReciboConsignacion_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            If btnLineas.Enabled Then
                verLineas()
            End If
        ElseIf e.KeyCode = Keys.P AndAlso e.Control Then
            If btnImprimir.Enabled Then
                ver_reporte()
            End If
        End If
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        ' Int32.MinValue means no contact is set yet, so there is nothing to edit.
        If m_recibo.contacto <> Int32.MinValue Then
            If Not se_puede_abrir(f_contacto) Then
                f_contacto = New EditarContacto(m_recibo.contacto, "")
            End If
            f_contacto.Show()
            f_contacto.Focus()
        End If
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        buscarContacto()
    End Sub

    Private Sub cbbBodega_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbBodega.SelectedIndexChanged
        If inicializado Then
            ' SelectedValue holds the bodega id because ValueMember is "id".
            m_recibo.bodega = CInt(cbbBodega.SelectedValue)
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ver_reporte()
    End Sub

    ''' <summary>
    ''' Runs after the lines window saves. It reloads the count and total from m_recibo and
    ''' re-raises Actualizado so this form's own listeners refresh too.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado
        lblTotalLineas.numero = m_recibo.totalLineas
        lblTotal.moneda = m_recibo.total
        OnActualizado(m_recibo.id)
    End Sub

    ''' <summary>
    ''' Shared by the search and edit forms. id arrives untyped and is converted with CInt, and
    ''' marking the form modified records the contact change.
    ''' </summary>
    Public Sub cliente_seleccionado(ByVal id) Handles f_contactos.Actualizado, f_contacto.Actualizado
        m_recibo.contacto = CInt(id)
        lblContacto.Text = m_recibo.ref_contacto.nombre_completo
        modificado = True
    End Sub


    ''' <summary>
    ''' Header values are supplied in ImpresionSalida_GetReportParameter, and the preview opens in
    ''' ImpresionSalida_RenderCompleted. The cursor is reset on both the success and error paths.
    ''' </summary>
    Private WithEvents Impresion As New InlineReportSlot
    Private Sub ver_reporte()
        MyBase.Cursor = Cursors.WaitCursor
        Try
            ' The report is built from the receipt's printable lines using the
            ' "recibos_consignacion" template.
            Formato.preparar(ReportManager1, Impresion, m_recibo.lineas_impresion, "recibos_consignacion")
            Impresion.Prepare()
            MyBase.Cursor = Cursors.Default
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            MyBase.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub ImpresionSalida_GetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Impresion.GetReportParameter
        e.Parameters("serie").Value = m_recibo.serie
        e.Parameters("numero").Value = m_recibo.numero
        ' The date is formatted day/month/year, so 5 March 2024 prints as 05/03/2024.
        e.Parameters("fecha").Value = m_recibo.fecha_emision.ToString("dd/MM/yyyy")
        e.Parameters("observaciones").Value = m_recibo.descripcion
        ' Looks up the warehouse name from its id each time the report asks for parameters.
        e.Parameters("bodega").Value = New Bodega(m_recibo.bodega).nombre
        e.Parameters("nombre").Value = m_recibo.ref_contacto.nombre_completo
    End Sub

    Private Sub ImpresionSalida_RenderCompleted(ByVal sender As Object, ByVal e As EventArgs) Handles Impresion.RenderCompleted
        Dim prev_reporte As New PreviewReport(Impresion)
        prev_reporte.Icon = My.Resources.reportes
        ' The viewer's Export action is redirected to exportar_excel.
        AddHandler prev_reporte.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        prev_reporte.Show(Me)
    End Sub
    Private Sub exportar_excel(sender As Object, e As ExecutingEventArgs)
        ' Setting Handled keeps the viewer's own export from running. The "Datos" data source is
        ' exported instead under the name "Exportado".
        e.Handled = True
        exportar_reporte(ReportManager1.DataSources("Datos"), "Exportado")
    End Sub
End Class
End Namespace
