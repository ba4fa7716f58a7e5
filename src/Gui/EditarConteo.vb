' Edits the header of a stock count (number, date, description and warehouse) and saves it through
' the Conteo object's insert or update. Control change handlers write straight into m_conteo, but
' only after the constructor sets inicializado, so filling the controls while loading does not
' write back. A successful save enables the lines window, printing and adjustment generation. The
' lines window is kept as a single child in f_lineas and is released when it raises Cerrado.
' Printing sets soloDiferencias, builds the report source and totals, then supplies parameters and
' shows a preview once rendering completes.
Imports DORSANIA.Dal
Imports DORSANIA.General
Imports PerpetuumSoft.Reporting.DOM
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Windows.Forms

Namespace Gui
Public Class EditarConteo
    Inherits FormEdicion

    'Ultimo conteo
    Private m_conteo As Conteo

    ''' <summary>
    ''' Holds the one open lines window, or Nothing when none is open. Its Cerrado and Actualizado
    ''' events are handled further down.
    ''' </summary>
    Private WithEvents f_lineas As EditarLineasConteo
    Private permisos As Permiso

    'Impresion
    Private WithEvents Impresion As New InlineReportSlot

    ''' <summary>
    ''' Keyed by "Positivo", "Negativo" and "Total". It is filled in ver_reporte before Prepare, so
    ''' the parameter handler can read it.
    ''' </summary>
    Dim totales As Dictionary(Of String, Conteo.TotalesConteo)

    ''' <summary>
    ''' Chooses the full report or the differences-only report. Every print path sets it right
    ''' before calling ver_reporte, and the parameter handler reads it again.
    ''' </summary>
    Dim soloDiferencias As Boolean

    ''' <summary>
    ''' The default Integer.MinValue marks a new count. Any other id loads an existing one.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        ' The warehouse list is bound before any values are assigned, so setting SelectedValue
        ' below can match an existing id.
        cargar_cbbs()
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.id = id
        nuevo_registro = (id = Integer.MinValue)
        Me.Size = New Size(650, 380)
        CerrarButton = btnCerrar

        permisos = New Permiso()
        permisos.cargarPermitidos(Usuario.id_por_usuario(Pg.ConnString.usuario))

        ' A new count leaves lines, print and adjust in their designer state until its first save.
        ' An existing count enables them at once and turns Guardar off.
        If nuevo_registro Then
            Call inicializar()
        Else
            m_conteo = New Conteo(id)
            btnLineas.Enabled = True
            btnGuardar.Enabled = False
            btnImprimir.Enabled = True
            btnImprimirDiferencias.Enabled = True
            btnGenerar.Enabled = True
            With m_conteo
                Me.txtNumero.Text = .numero
                Me.txtFecha.Fecha = .fecha_emision
                Me.txtDescripcion.Text = .descripcion
                Me.cbbBodega.SelectedValue = .bodega
                Me.lblTotalLineas.numero = .totalLineas
            End With
        End If
        ' The title depends on nuevo_registro, so it is set after both branches.
        Me.Text = m_conteo.titulo(nuevo_registro)
        Icon = My.Resources.inventario
        ' Set last so the change handlers ignore events raised while the controls were being
        ' filled above.
        inicializado = True
    End Sub

    Private Sub inicializar()
        m_conteo = New Conteo()
        With m_conteo
            Me.txtFecha.Fecha = m_conteo.fecha_emision
            Me.txtNumero.Text = .numero
            ' A fresh count starts with warehouse 0, and the combo is synchronised to that value.
            .bodega = 0
            Me.cbbBodega.SelectedValue = .bodega
        End With
        Me.txtNumero.Focus()
        Me.txtNumero.SelectAll()
        Me.txtDescripcion.Clear()
        Me.Text = m_conteo.titulo(nuevo_registro)
        Me.lblTotalLineas.numero = 0
    End Sub

    Private Sub cargar_cbbs()
        With Me.cbbBodega
            .DataSource = New DataView(Bodega.lista())
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' Conteo.generarAjustes returns False when there is nothing to adjust, and only a True result
    ''' notifies listeners. The Catch shows the error without rethrowing, so the cursor reset after
    ''' the Try runs in every path.
    ''' </summary>
    Private Sub generarAjustes()
        Me.Cursor = Cursors.WaitCursor
        Try
            If Not m_conteo.generarAjustes() Then
                MessageBox.Show("No hay diferencias que ajustar.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                MessageBox.Show("Ajustes creados con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Call OnActualizado(id)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Validates before saving. The number must not be empty, and the date must differ from
    ''' #12:00:00 AM#, which is the zero DateTime value (midnight on 1/1/0001).
    ''' </summary>
    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(m_conteo.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Exit Sub
        End If
        If (m_conteo.fecha_emision = #12:00:00 AM#) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFecha.Focus()
            Exit Sub
        End If
        Try
            ' Insert gives the count its id. Copying it to Me.id and clearing nuevo_registro makes
            ' the next save an update.
            If (nuevo_registro) Then
                m_conteo.usuario = Pg.ConnString.usuario
                m_conteo.fecha_operacion = Pg.Servidor.fecha()
                Call m_conteo.insert()
                Me.id = m_conteo.id
                Me.nuevo_registro = False
            Else
                Call m_conteo.update()
            End If
            Call OnActualizado(m_conteo.id)
            btnLineas.Enabled = True
            btnImprimir.Enabled = True
            btnImprimirDiferencias.Enabled = True
            btnGenerar.Enabled = True
            Me.Text = m_conteo.titulo(nuevo_registro)
            reset(btnLineas)
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As ImpresoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As LlaveDuplicadaException
            MessageBox.Show("El número ya existe, por favor ingrese uno nuevo.", Application.ProductName,
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            txtNumero.SelectAll()
        End Try
    End Sub
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If Not inicializado Then Exit Sub
        m_conteo.numero = txtNumero.Text
        Me.Text = m_conteo.titulo(nuevo_registro)
    End Sub

    ''' <summary>
    ''' Uses Validated instead of a change event, so the date is copied only after the control has
    ''' accepted its input.
    ''' </summary>
    Private Sub txtFecha_Validated(sender As Object, e As EventArgs) Handles txtFecha.Validated
        If Not inicializado Then Exit Sub
        m_conteo.fecha_emision = txtFecha.Fecha
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If Not inicializado Then Exit Sub
        m_conteo.descripcion = txtDescripcion.Text
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Call guardar()
    End Sub

    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        generarAjustes()
    End Sub

    ''' <summary>
    ''' Closing the header also closes its open lines window.
    ''' </summary>
    Private Sub EditarConteo_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles MyBase.FormClosed
        If Not IsNothing(f_lineas) Then
            f_lineas.Close()
        End If
    End Sub

    Private Sub BtnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        Cursor = Cursors.WaitCursor
        ' Reuses the existing window instead of opening a second one for the same count.
        If IsNothing(f_lineas) Then
            f_lineas = New EditarLineasConteo(m_conteo)
            f_lineas.Show()
        Else
            f_lineas.Focus()
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' F1 opens the lines window, Ctrl+P prints only the differences and Ctrl+Shift+P prints the
    ''' full count. Each shortcut works only while its matching button is enabled.
    ''' </summary>
    Private Sub EditarConteo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If (e.KeyCode = Keys.F1) Then
            If btnLineas.Enabled Then
                Call BtnLineas_Click(sender, e)
            End If
        End If
        If e.KeyCode = Keys.P And e.Control And Not e.Shift Then
            If btnImprimirDiferencias.Enabled Then
                soloDiferencias = True
                ver_reporte()
            End If
        End If
        If (e.KeyCode = Keys.P) And (e.Control) And (e.Shift) Then
            If btnImprimir.Enabled Then
                soloDiferencias = False
                ver_reporte()
            End If
        End If
    End Sub
    Private Sub cbbBodega_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbBodega.SelectedIndexChanged
        If Not inicializado Then Exit Sub
        ' Converts the selected value, which is bound to the "id" column, to an integer warehouse
        ' id.
        m_conteo.bodega = CInt(Me.cbbBodega.SelectedValue)
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        soloDiferencias = False
        ver_reporte()
    End Sub

    Private Sub btnImprimirDiferencias_Click(sender As Object, e As EventArgs) Handles btnImprimirDiferencias.Click
        soloDiferencias = True
        ver_reporte()
    End Sub

    ''' <summary>
    ''' Clearing the reference lets the next click on Lines create a new window.
    ''' </summary>
    Private Sub lineas_closed() Handles f_lineas.Cerrado
        f_lineas = Nothing
    End Sub

    ''' <summary>
    ''' Edits in the lines window change the line total, so the label is recalculated and listeners
    ''' are notified.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado
        lblTotalLineas.numero = m_conteo.totalLineas()
        OnActualizado(m_conteo.id)
    End Sub

    ''' <summary>
    ''' Order matters here. The report source and the totales dictionary must both be ready before
    ''' Prepare raises GetReportParameter, which reads them.
    ''' </summary>
    Private Sub ver_reporte()
        Cursor = Cursors.WaitCursor
        Try
            Formato.preparar(ReportManager1, Me.Impresion, m_conteo.impresion(soloDiferencias), "conteos")
            totales = m_conteo.totalesExistenciasDiferenciasCosto(soloDiferencias)
            Me.Impresion.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Cursor = Cursors.Default
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills header and total parameters from the count and the totales dictionary. The title is
    ''' overridden only for the differences-only variant; otherwise the report keeps its own title.
    ''' </summary>
    Private Sub Reporte_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) Handles Impresion.GetReportParameter
        e.Parameters("bodega").Value = New Bodega(m_conteo.bodega).nombre
        e.Parameters("numero").Value = m_conteo.numero
        e.Parameters("fecha").Value = m_conteo.fecha_emision.ToString("dd/MM/yyyy")
        e.Parameters("descripcion").Value = m_conteo.descripcion
        e.Parameters("totalActualPositivo").Value = totales("Positivo").actual
        e.Parameters("totalActualNegativo").Value = totales("Negativo").actual
        e.Parameters("totalActual").Value = totales("Total").actual
        e.Parameters("totalDiferenciaPositivo").Value = totales("Positivo").diferencia
        e.Parameters("totalDiferenciaNegativo").Value = totales("Negativo").diferencia
        e.Parameters("diferencia").Value = totales("Total").diferencia
        e.Parameters("totalCostoPositivo").Value = totales("Positivo").costo
        e.Parameters("totalCostoNegativo").Value = totales("Negativo").costo
        e.Parameters("costoDiferencia").Value = totales("Total").costo
        If soloDiferencias Then
            e.Parameters("titulo").Value = "Conteo de Existencias (solo diferencias)"
        End If
    End Sub

    ''' <summary>
    ''' Runs after rendering. It opens a non-modal preview owned by this form and hooks its Export
    ''' action.
    ''' </summary>
    Private Sub Reporte_RenderCompleted(sender As Object, e As EventArgs) Handles Impresion.RenderCompleted
        'Se muestra el reporte.
        Dim vista = New PreviewReport(Impresion)
        vista.Icon = My.Resources.reportes
        AddHandler vista.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        vista.Show(Me)
    End Sub

    Private Sub exportar_excel(sender As Object, e As ExecutingEventArgs)
        ' Marks the export as handled so the viewer's built-in export does not run, then exports
        ' the "Datos" data source through Sesion instead.
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources.Item("Datos"), "Conteo de Existencias")
    End Sub
End Class
End Namespace
