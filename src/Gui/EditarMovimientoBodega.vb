' Edits one warehouse transfer movement: it creates or loads a MovimientoBodega, copies control
' changes into it, validates and saves it, opens a separate form for its lines and prints it
' through a report. The change handlers write to m_movimiento only while inicializado is true, so
' values loaded into the controls are not written back. One lines form at a time is kept in
' f_lineas; its Cerrado event clears the reference and its Actualizado event refreshes the line
' total. The first print of an unprinted movement stores the printed flag and locks the header
' fields through actualizarImpreso.
Imports System.Windows.Forms
Imports DORSANIA.General.Controles
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.Windows.Forms
Imports DORSANIA.Dal.Pg

Namespace Gui
Public Class EditarMovimientoBodega
    Inherits FormEdicion

    ''' <summary>
    ''' The movement every handler reads and writes; ver_reporte may swap it for a copy freshly
    ''' loaded from the database.
    ''' </summary>
    Private m_movimiento As MovimientoBodega
    ''' <summary>
    ''' Nothing while no lines form is open, which is how BtnLineas_Click decides between creating
    ''' the form and focusing it.
    ''' </summary>
    Private WithEvents f_lineas As EditarLineasMovimientoBodega
    ''' <summary>
    ''' Loaded once for the current user and used only to decide whether the printed checkbox can be
    ''' changed.
    ''' </summary>
    Private permisos As Permiso
    ''' <summary>
    ''' Declared WithEvents so its GetReportParameter and RenderCompleted events reach the handlers
    ''' in the Reporte region.
    ''' </summary>
    Private WithEvents Reporte As New InlineReportSlot

    ''' <summary>
    ''' Integer.MinValue means a new record, and any other id loads that movement. The combos are
    ''' filled first so SelectedValue can match the stored warehouse ids, and inicializado stays
    ''' false until the end so loading the controls does not fire writes into the object.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        InitializeComponent()
        cargar_cbbs()
        Me.id = id
        Me.nuevo_registro = (id = Integer.MinValue)
        Me.Size = New Size(640, 380)
        permisos = New Permiso
        permisos.cargarPermitidos(Usuario.id_por_usuario(ConnString.usuario))

        If Me.nuevo_registro Then
            inicializar()
        Else
            ' An existing movement opens with lines and printing available and Save starting
            ' disabled.
            m_movimiento = New MovimientoBodega(id)
            Me.btnLineas.Enabled = True
            Me.btnGuardar.Enabled = False
            Me.btnImprimir.Enabled = True

            With m_movimiento
                Me.txtNumero.Text = .numero
                chkImpreso.Checked = .impreso
                Me.txtFecha.Fecha = .fecha_emision
                Me.txtDescripcion.Text = .descripcion
                Me.cbbOrigen.SelectedValue = .bodega_origen
                Me.cbbDestino.SelectedValue = .bodega_destino
                Me.lblTotalLineas.numero = .total_lineas()
            End With
        End If

        ' Runs for both branches, since m_movimiento has been set by either path by this point.
        Me.Text = m_movimiento.titulo(Me.nuevo_registro)
        Me.Icon = My.Resources.inventario
        actualizarImpreso()
        Me.inicializado = True
    End Sub

    ''' <summary>
    ''' Both warehouse ids start at 0 in the object and the combos, so if the user picks neither,
    ''' guardar finds them equal and refuses to save.
    ''' </summary>
    Private Sub inicializar()
        m_movimiento = New MovimientoBodega()

        With m_movimiento
            Me.txtFecha.Fecha = m_movimiento.fecha_emision
            Me.txtNumero.Text = .numero
            .bodega_origen = 0
            Me.cbbOrigen.SelectedValue = .bodega_origen
            .bodega_destino = 0
            Me.cbbDestino.SelectedValue = .bodega_destino
        End With

        Me.txtNumero.Focus()
        Me.txtNumero.SelectAll()
        Me.txtDescripcion.Clear()
        Me.Text = m_movimiento.titulo(Me.nuevo_registro)
        Me.lblTotalLineas.numero = 0
    End Sub

    ''' <summary>
    ''' Each combo gets its own DataView over a separate list, because two combos bound to one
    ''' source would share a current position and move together.
    ''' </summary>
    Private Sub cargar_cbbs()
        Dim dv As New DataView(Bodega.lista())
        With Me.cbbOrigen
            .DataSource = dv
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        dv = New DataView(Bodega.lista())
        With Me.cbbDestino
            .DataSource = dv
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' The header fields are editable only while the movement is not printed. The checkbox depends
    ''' only on the permission, so a permitted user can still uncheck a printed movement.
    ''' </summary>
    Private Sub actualizarImpreso()
        Dim editable = (m_movimiento.impreso = False)
        txtNumero.Enabled = editable
        txtFecha.Enabled = editable
        txtDescripcion.Enabled = editable
        cbbOrigen.Enabled = editable
        cbbDestino.Enabled = editable
        chkImpreso.Enabled = permisos.tareaPermitida(Tarea.Tareas.MarcarMovimientoBodegaImpreso)
    End Sub

    ''' <summary>
    ''' The checks run in order: number, date, then warehouses. The first failure shows a message,
    ''' focuses its control and returns without saving. For example, origin 3 and destination 3 stop
    ''' at the third check.
    ''' </summary>
    Protected Overrides Sub guardar()
        If String.IsNullOrEmpty(m_movimiento.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Exit Sub
        End If

        ' A Date compared with Nothing tests for the default Date value, meaning no date was set.
        If m_movimiento.fecha_emision = Nothing Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtFecha.Focus()
            Exit Sub
        End If


        If m_movimiento.bodega_origen = m_movimiento.bodega_destino Then
            MessageBox.Show("La bodega de destino debe ser distinta a la de origen.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            cbbDestino.Focus()
            Exit Sub
        End If

        Try
            ' A new record is stamped with the user and the server date before insert. The
            ' generated id is then kept, and nuevo_registro is cleared so later saves update.
            If nuevo_registro Then
                m_movimiento.usuario = ConnString.usuario
                m_movimiento.fecha_operacion = Servidor.fecha()
                m_movimiento.insert()
                id = m_movimiento.id
                nuevo_registro = False
            Else
                m_movimiento.update()
            End If

            ' Runs only after a successful insert or update: listeners are told the id, lines and
            ' printing become available, and the locks are reapplied for the current printed flag.
            OnActualizado(m_movimiento.id)
            Me.btnLineas.Enabled = True
            Me.btnImprimir.Enabled = True
            Me.Text = m_movimiento.titulo(Me.nuevo_registro)
            reset(btnLineas)
            actualizarImpreso()

        Catch e As MesCerradoException
            MessageBox.Show(e.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch e As ImpresoException
            MessageBox.Show(e.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch e As DORSANIA.Dal.LlaveDuplicadaException
            MessageBox.Show("El número ya existe, por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtNumero.Focus()
            Me.txtNumero.SelectAll()
        End Try
    End Sub

    ''' <summary>
    ''' The title is refreshed on each keystroke because titulo is built from the movement.
    ''' </summary>
    Private Sub txtNumero_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_movimiento.numero = txtNumero.Text
            Me.Text = m_movimiento.titulo(Me.nuevo_registro)
        End If
    End Sub

    ''' <summary>
    ''' Validated rather than TextChanged, so the date reaches the object only after the control has
    ''' accepted it.
    ''' </summary>
    Private Sub txtFecha_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtFecha.Validated
        If inicializado Then
            m_movimiento.fecha_emision = txtFecha.Fecha
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m_movimiento.descripcion = txtDescripcion.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

    Private Sub EditarMovimientoBodega_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If Not IsNothing(f_lineas) Then
            f_lineas.Close()
        End If
    End Sub

    ''' <summary>
    ''' The lines form receives this same m_movimiento object, not a copy.
    ''' </summary>
    Private Sub BtnLineas_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnLineas.Click
        Me.Cursor = Cursors.WaitCursor
        If IsNothing(f_lineas) Then
            f_lineas = New EditarLineasMovimientoBodega(m_movimiento)
            f_lineas.Show()
        Else
            f_lineas.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' F1 opens lines and Ctrl+P prints, each only while its button is enabled, so the keys obey
    ''' the same rules as the buttons.
    ''' </summary>
    Private Sub EditarMovimientoBodega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            If btnLineas.Enabled Then
                BtnLineas_Click(sender, e)
            End If
        End If

        If e.KeyCode = Keys.P And e.Control Then
            If btnImprimir.Enabled Then
                ver_reporte()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The selected id is converted with CInt before it is stored in the movement.
    ''' </summary>
    Private Sub cbbOrigen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbOrigen.SelectedIndexChanged
        If inicializado Then
            m_movimiento.bodega_origen = CInt(cbbOrigen.SelectedValue)
        End If
    End Sub

    Private Sub cbbDestino_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbDestino.SelectedIndexChanged
        If inicializado Then
            m_movimiento.bodega_destino = CInt(cbbDestino.SelectedValue)
        End If
    End Sub

    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImprimir.Click
        ver_reporte()
    End Sub

    ''' <summary>
    ''' This changes only the object in memory; the flag is stored by the next save or by printing.
    ''' </summary>
    Private Sub chkImpreso_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkImpreso.CheckedChanged
        If inicializado Then
            m_movimiento.impreso = chkImpreso.Checked
        End If
    End Sub

    ''' <summary>
    ''' Clearing the reference lets the next Lines click create a new form instead of focusing a
    ''' closed one.
    ''' </summary>
    Private Sub lineas_closed() Handles f_lineas.Cerrado
        f_lineas = Nothing
    End Sub

    ''' <summary>
    ''' After lines change, the total is read again from the movement and listeners are told it was
    ''' updated.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado
        lblTotalLineas.numero = m_movimiento.total_lineas()
        OnActualizado(m_movimiento.id)
    End Sub

#Region "Reporte"

    ''' <summary>
    ''' Prepare fills the report; the preview is opened by the RenderCompleted handler. Any
    ''' exception, including one from storing the printed flag, is shown as a message.
    ''' </summary>
    Private Sub ver_reporte()
        Me.Cursor = Cursors.WaitCursor

        Try

            Formato.preparar(Me.ReportManager1, Me.Reporte, m_movimiento.impresion(), "movimientos_bodega")
            Me.Reporte.Prepare()

            'Marcar como impreso.
            If Not m_movimiento.impreso Then
                ' The printed flag is saved at once on a copy read from the database, apart from
                ' the Save button, so unsaved header edits are not written; then it locks the fields.
                Dim guardado As New MovimientoBodega(m_movimiento.id)
                guardado.impreso = True
                guardado.update()
                ' The form goes on with the stored movement, so a later Save of a printed one is
                ' refused as before, and the locked fields show what is stored.
                m_movimiento = guardado
                ' Stops the change handlers while the controls are matched to the values just
                ' saved.
                Me.inicializado = False
                chkImpreso.Checked = True
                With m_movimiento
                    Me.txtNumero.Text = .numero
                    Me.txtFecha.Fecha = .fecha_emision
                    Me.txtDescripcion.Text = .descripcion
                    Me.cbbOrigen.SelectedValue = .bodega_origen
                    Me.cbbDestino.SelectedValue = .bodega_destino
                End With
                Me.inicializado = True
                actualizarImpreso()
            End If

        Catch e As Exception
            MessageBox.Show(e.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The report gets warehouse names, not ids, by loading each warehouse. The date is formatted
    ''' as two-digit day, two-digit month and four-digit year.
    ''' </summary>
    Private Sub Reporte_GetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Reporte.GetReportParameter
        e.Parameters("origen").Value = New Bodega(m_movimiento.bodega_origen).nombre
        e.Parameters("destino").Value = New Bodega(m_movimiento.bodega_destino).nombre
        e.Parameters("numero").Value = m_movimiento.numero
        e.Parameters("fecha").Value = m_movimiento.fecha_emision.ToString("dd/MM/yyyy")
        e.Parameters("descripcion").Value = m_movimiento.descripcion
    End Sub

    ''' <summary>
    ''' The preview is owned by this form, and its Export action is sent to exportar_excel.
    ''' </summary>
    Private Sub Reporte_RenderCompleted(sender As Object, e As EventArgs) Handles Reporte.RenderCompleted
        Dim f As New PreviewReport(Me.Reporte) With {.Icon = My.Resources.reportes}
        AddHandler f.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        f.Show(Me)
    End Sub

    ''' <summary>
    ''' Setting Handled stops the viewer's own export; the Datos data source is exported through
    ''' Sesion instead.
    ''' </summary>
    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(Me.ReportManager1.DataSources("Datos"), "Movimiento Bodega")
    End Sub

#End Region
End Class
End Namespace
