' Shows the project list in a filterable grid and acts as the hub for everything done to the
' selected projects. cargar_lista loads one of five views from Proyecto and binds it through a
' DataView; filtrar then narrows it by the search box while trying to keep the selection. Report
' menu items ask for a date or range through dialogs whose Seleccion events fill _al and _del, and
' the GetReportParameter handlers read those fields back when the report renders. Editor windows
' are tracked per document id in Hijos registries so a second request refocuses an open window,
' and their Actualizar events reload the list.
Imports DORSANIA.Dal
Imports Q3.[Lib]
Imports PerpetuumSoft.Reporting.Components
Imports DORSANIA.General.Controles

Namespace Gui
Partial Public Class Proyectos

    ''' <summary>
    ''' Stays False until the constructor finishes, so that handlers fired while the form is being
    ''' built (the filter combo change, text changes) don't load or filter a half-built grid.
    ''' </summary>
    Dim inicializado As Boolean

    ''' <summary>
    ''' Declared WithEvents so that assigning a new dialog here wires its Seleccion event to
    ''' obtener_rango_reporte; showing a dialog held only in a local would leave _al unchanged.
    ''' </summary>
    Private WithEvents f_al As SeleccionarFecha
    Private WithEvents f_rango As SeleccionarRango
    ''' <summary>
    ''' Range dialog for the accounting reports; its Seleccion sets both _del and _al through
    ''' rangoEEFF, separate from f_rango, which triggers sale generation instead.
    ''' </summary>
    Private WithEvents f_rango_eeff As SeleccionarRango
    Private WithEvents f_importar As ImportarProyectos
    ''' <summary>
    ''' Level prompt for the general balance; its respuesta event stores the chosen level in
    ''' nivel_seleccionado.
    ''' </summary>
    Private WithEvents f_niveles As InputBoxNumero


    ''' <summary>
    ''' Report cut-off date, written only by the Seleccion handlers and read when building queries
    ''' and when reports ask for their "al" parameter.
    ''' </summary>
    Private _al As Date
    ''' <summary>
    ''' Start of the last chosen range; reports that take only a cut-off date leave it holding
    ''' whatever range was picked before.
    ''' </summary>
    Private _del As Date
    ''' <summary>
    ''' Caption listing the selected projects, rebuilt by each accounting report handler and handed
    ''' to the report as its "proyectos" parameter.
    ''' </summary>
    Private _proyectos As String

    ''' <summary>
    ''' Account level passed to reports as "nivel"; starts at 4, the same default the level prompt
    ''' shows.
    ''' </summary>
    Private nivel_seleccionado As Integer = 4

    ''' <summary>
    ''' One registry per kind of document editor, each mapping a document id to its open window so
    ''' the same document isn't opened twice.
    ''' </summary>
    Private hijos_salidas As Hijos
    Private hijos_hojas As Hijos
    Private hijos_gastos As Hijos
    Private hijos_retenciones As Hijos
    Private hijos_boletas As Hijos
    Private hijos_facturas_especiales As Hijos
    ''' <summary>
    ''' WithEvents so that saving a contract raises Actualizar and reloads the project list through
    ''' actualizado.
    ''' </summary>
    Private WithEvents hijos_contratos As Hijos
    Private WithEvents hijos_presupuesto As Hijos

    ''' <summary>
    ''' The values are compared directly with cbbFiltro.SelectedIndex, so their order must match the
    ''' order of the combo's items.
    ''' </summary>
    Private Enum Ver
        Abiertos
        Cerrados
        PorVencer
        Vencidos
        Todos
    End Enum

    ''' <summary>
    ''' Builds the grid, loads the open projects and sets menu access from the session permissions.
    ''' The filter index is set while inicializado is still False, so the change event does nothing
    ''' and the first load comes from the explicit cargar_lista call below.
    ''' </summary>
    Public Sub New()

        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().

        Me.Size = New Size(760, 640)
        Me.Text = "Proyectos"

        Me.cbbFiltro.SelectedIndex = Ver.Abiertos

        ' The registries must exist before any editor can be opened; they are created before the
        ' list is loaded and before inicializado turns True.
        hijos_boletas = New Hijos(Me)
        hijos_contratos = New Hijos(Me)
        hijos_presupuesto = New Hijos(Me)
        hijos_salidas = New Hijos(Me)
        hijos_hojas = New Hijos(Me)
        hijos_gastos = New Hijos(Me)
        hijos_retenciones = New Hijos(Me)
        hijos_facturas_especiales = New Hijos(Me)

        ' Columns have to exist before cargar_lista, which looks them up by name to show or hide
        ' them.
        crear_columnas()
        cargar_lista(False)
        txtBuscar.Focus()
        
        ' The vehicle menu is shown only when the session parameters turn vehicles on; its items
        ' are then enabled per task permission.
        With Sesion.parametros
            Me.VehículosToolStripMenuItem.Visible = .activar_vehiculos
        End With
        Me.ListaToolStripMenuItem.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.Vehiculos)
        Me.MarcasToolStripMenuItem.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.MantenimientoVehiculos)
        ' Types and lines share the maintenance permission, so they copy the brand item's state
        ' instead of asking again.
        Me.TiposToolStripMenuItem.Enabled = Me.MarcasToolStripMenuItem.Enabled
        Me.LineasToolStripMenuItem.Enabled = Me.MarcasToolStripMenuItem.Enabled

        Me.EditarRubrosToolStripMenuItem.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.RubrosProyectos)

        Me.ReportesContablesToolStripMenuItem.Enabled = Sesion.permitidos.tareaPermitida(Tarea.Tareas.Contabilidad)

        ' Seeds the cut-off box with the session date; PorVencer and Vencidos only fall back to
        ' month end when this is empty.
        Me.txtAl.Fecha = Sesion.fecha_al
        Me.Icon = My.Resources.compras

        ' Every report slot built in the designer gets the shared preview handler; slots created
        ' at run time add it themselves.
        For Each R As InlineReportSlot In Me.ReportManager1.Reports
            AddHandler R.RenderCompleted, AddressOf Me.render
        Next

        ' From here on filter, search and combo events act on the grid.
        inicializado = True
    End Sub

    ''' <summary>
    ''' Data binding can leave a row selected when the form first appears; clearing it keeps
    ''' arrow-down from the search box as the way into the grid.
    ''' </summary>
    Private Sub Proyectos_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dgvLista.ClearSelection()
    End Sub

    ''' <summary>
    ''' Runs after any report finishes rendering. sender is the rendered slot; the preview's Export
    ''' action is rerouted to exportar_excel so the export takes the raw data rather than the
    ''' built-in output.
    ''' </summary>
    Private Sub render(sender As Object, e As System.EventArgs)
        Dim vista As New PreviewReport(sender)
        AddHandler vista.ReportViewer.Actions("Export").Executing, AddressOf Me.exportar_excel
        vista.Show(Me)
    End Sub

    ''' <summary>
    ''' Columns are created by hand with AutoGenerateColumns off, so only these nine bind. Column 0
    ''' must stay the id: several methods read Cells(0) as the project id, and others look up
    ''' columns by the names set here.
    ''' </summary>
    Private Sub crear_columnas()
        With Me.dgvLista
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewColumn() { _
                            New DataGridViewTextBoxColumn, _
                            New DataGridViewTextBoxColumn, _
                            New DataGridViewTextBoxColumn, _
                            New DataGridViewTextBoxColumn, _
                            New DataGridViewTextBoxColumn, _
                            New DataGridViewTextBoxColumn, _
                            New DataGridViewTextBoxColumn, _
                            New DataGridViewTextBoxColumn, _
                            New DataGridViewTextBoxColumn _
                            })

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Visible = False
            .Columns(0).Name = "id"

            .Columns(1).HeaderText = "Código"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).Name = "codigo"
            .Columns(1).Width = 80

            .Columns(2).HeaderText = "Inicio"
            .Columns(2).Name = "fecha_inicio"
            .Columns(2).DataPropertyName = "fecha_inicio"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(2).Width = 80

            .Columns(3).HeaderText = "Vence"
            .Columns(3).Name = "fecha_vence"
            .Columns(3).DataPropertyName = "fecha_vence"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(3).Width = 80

            .Columns(4).HeaderText = "Fin"
            .Columns(4).Name = "fecha_fin"
            .Columns(4).DataPropertyName = "fecha_fin"
            .Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(4).DefaultCellStyle.Format = "dd/MM/yyyy"
            .Columns(4).Width = 80

            .Columns(5).HeaderText = "Cliente"
            .Columns(5).DataPropertyName = "cliente"
            .Columns(5).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(5).FillWeight = 40

            .Columns(6).HeaderText = "Proyecto"
            .Columns(6).DataPropertyName = "descripcion"
            .Columns(6).Name = "descripcion"
            .Columns(6).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(6).FillWeight = 60

            .Columns(7).HeaderText = "Siguiente"
            .Columns(7).Name = "siguiente_proyecto"
            .Columns(7).DataPropertyName = "siguiente_proyecto"
            .Columns(7).Width = 80

            .Columns(8).HeaderText = "Contratado"
            .Columns(8).DataPropertyName = "contratado"
            .Columns(8).Name = "contratado"
            ' Uses the application money format, which is also used for the status bar totals, so
            ' grid and totals read alike.
            .Columns(8).DefaultCellStyle.Format = Constantes.FMoneda
            .Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            .Columns(8).FillWeight = 50
        End With
    End Sub

    ''' <summary>
    ''' Loads the view chosen in cbbFiltro and sets which date columns show and whether the cut-off
    ''' box is editable. With preservarSeleccion the id of the first selected row is read before
    ''' rebinding and selected again afterwards; otherwise the grid ends with nothing selected. The
    ''' search filter is applied last.
    ''' </summary>
    Private Sub cargar_lista(preservarSeleccion As Boolean)

        Dim s_id As Integer = 0
        ' And does not short-circuit in VB, but both sides are safe to evaluate here; the row is
        ' read only when both hold.
        If (preservarSeleccion And Me.dgvLista.SelectedRows.Count > 0) Then
            s_id = nz_integer(Me.dgvLista.SelectedRows(0).Cells("id").Value)
        End If

        Dim dtLista As DataTable = Nothing
        Select Case cbbFiltro.SelectedIndex
            Case Ver.Abiertos
                ' Integer.MinValue goes in as the argument; the same value is used elsewhere in
                ' this form when creating a new project.
                dtLista = Proyecto.lista_abiertos(Integer.MinValue)
                Me.dgvLista.Columns("fecha_fin").Visible = False
                Me.dgvLista.Columns("fecha_vence").Visible = False
                Me.dgvLista.Columns("siguiente_proyecto").Visible = False
                Me.txtAl.Enabled = False
            Case Ver.Cerrados
                dtLista = Proyecto.lista_cerrados()
                Me.dgvLista.Columns("fecha_fin").Visible = True
                Me.dgvLista.Columns("fecha_vence").Visible = False
                Me.dgvLista.Columns("siguiente_proyecto").Visible = False
                Me.txtAl.Enabled = False
            ' Both date-dependent views enable the cut-off box and, when it is empty, use the last
            ' day of the current month, so a query always gets a date.
            Case Ver.PorVencer
                Me.txtAl.Enabled = True
                If (txtAl.Fecha = Nothing) Then Me.txtAl.Fecha = Utilidades.ultimo_dia_mes(Date.Today.Month, Date.Today.Year)
                dtLista = Proyecto.lista_vigentes(Me.txtAl.Fecha)
                Me.dgvLista.Columns("fecha_fin").Visible = True
                Me.dgvLista.Columns("fecha_vence").Visible = True
                Me.dgvLista.Columns("siguiente_proyecto").Visible = True
            Case Ver.Vencidos
                Me.txtAl.Enabled = True
                If (txtAl.Fecha = Nothing) Then Me.txtAl.Fecha = Utilidades.ultimo_dia_mes(Date.Today.Month, Date.Today.Year)
                dtLista = Proyecto.lista_vencidos(Me.txtAl.Fecha)
                Me.dgvLista.Columns("fecha_fin").Visible = True
                Me.dgvLista.Columns("fecha_vence").Visible = True
                Me.dgvLista.Columns("siguiente_proyecto").Visible = True
            Case Ver.Todos
                dtLista = Proyecto.lista_completa
                Me.dgvLista.Columns("fecha_fin").Visible = True
                Me.dgvLista.Columns("fecha_vence").Visible = False
                Me.dgvLista.Columns("siguiente_proyecto").Visible = False
                Me.txtAl.Enabled = False
        End Select

        With Me.dgvLista
            ' A fresh DataView per load; filtrar sets its RowFilter afterwards, so a search typed
            ' earlier survives the reload.
            .DataSource = New DataView(dtLista)
            If (preservarSeleccion) Then
                Me.seleccionar_linea(s_id)
            Else
                .ClearSelection()
            End If
        End With

        filtrar()
    End Sub

    ''' <summary>
    ''' Clears the selection, then selects and scrolls to the first row whose id matches. When no
    ''' visible row has that id the grid ends with nothing selected, which is what happens when the
    ''' search hides the row.
    ''' </summary>
    Private Sub seleccionar_linea(ByVal id As Integer)
        dgvLista.ClearSelection()
        For Each row As DataGridViewRow In dgvLista.Rows
            If CInt(row.Cells("id").Value) = id Then
                row.Selected = True
                dgvLista.FirstDisplayedScrollingRowIndex = row.Index
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Applies the search box as a RowFilter over code, client and description, remembering the
    ''' selected id first and restoring it afterwards. It does nothing before initialisation, when
    ''' the DataView may not be bound yet.
    ''' </summary>
    Private Sub filtrar()
        If Me.inicializado Then

            Dim dv As DataView = Me.dgvLista.DataSource
            Dim s As String = ""

            Dim seleccion_id As Integer = 0
            If (dgvLista.SelectedRows.Count > 0) Then
                seleccion_id = nz_integer(Me.dgvLista.SelectedRows(0).Cells("id").Value)
            End If

            If Not String.IsNullOrEmpty(txtBuscar.Text) Then
                ' Doubles single quotes and brackets the DataView wildcards so typed text matches
                ' literally, then wraps it in stars for a contains match. Typing a*b gives the
                ' pattern '*a[*]b*'.
                Dim f_filtro As String = "'*" & txtBuscar.Text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") & "*'"

                s = "codigo like " & f_filtro
                s += "OR cliente like " & f_filtro
                s += "OR descripcion like " & f_filtro
            End If
            ' An empty search leaves s empty, which removes the filter and shows every row of the
            ' current view.
            dv.RowFilter = s
            seleccionar_linea(seleccion_id)

        End If
    End Sub

    ''' <summary>
    ''' Opens the editor for the first selected project, reusing the window registered for that id
    ''' while it can still be opened.
    ''' </summary>
    Private Sub editar()
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        Dim f As EditarProyecto
        Dim modificacion_id As Integer = Me.dgvLista.SelectedRows(0).Cells(0).Value
        f = Me.hijos.referencia(modificacion_id)
        If Not Utilidades.se_puede_abrir(f) Then
            f = New EditarProyecto(modificacion_id)
            hijos.registrar(f)
        End If
        f.Show()
        f.Focus()
    End Sub

    ''' <summary>
    ''' Deletes the first selected row's project after confirmation; callers make sure exactly one
    ''' row is selected. After a successful delete the list is reloaded and any editor still open
    ''' for that id is closed, so it can't save a deleted record.
    ''' </summary>
    Private Sub eliminar()
        Dim proyecto As New Proyecto(Me.dgvLista.SelectedRows(0).Cells(0).Value)

        If DialogResult.Yes = MessageBox.Show(String.Format("Desea eliminar el proyecto: " & vbCrLf & "{0}?", proyecto.codigo), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Try
                proyecto.delete()
                Me.cargar_lista(True)
                Me.filtrar()
                Dim f As EditarProyecto = Me.hijos.referencia(proyecto.id)
                If Not IsNothing(f) Then
                    f.Close()
                End If
            Catch ex As Exception
                MessageBox.Show("No se pudo eliminar el proyecto: " & proyecto.codigo & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes each selected project in turn. A data-layer failure on one asks whether to go on;
    ''' answering No reloads and stops with the earlier deletes kept. Only DORSANIA.Dal.Exception is
    ''' caught here, so any other error ends the loop without the reload.
    ''' </summary>
    Private Sub eliminar_varios()
        If DialogResult.No = MessageBox.Show("Desea eliminar los proyectos seleccionados?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            Exit Sub
        End If
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            Dim proyecto As New Proyecto(CInt(row.Cells(0).Value))
            Try
                proyecto.delete()
            Catch ex As DORSANIA.Dal.Exception
                If DialogResult.No = MessageBox.Show("No se puede eliminar el proyecto " & vbCrLf & proyecto.codigo & vbCrLf & ex.Message & vbCrLf & "¿Desea continuar eliminando el resto de la selección?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) Then
                    Me.cargar_lista(False)
                    Me.filtrar()
                    Exit Sub
                End If
            End Try
        Next
        Me.cargar_lista(False)
        Me.filtrar()
    End Sub

    Private Sub ver_historial()
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        ' History windows aren't tracked in a registry, so each call opens a new window.
        Dim f As New HistorialProyecto(New Proyecto(dgvLista.SelectedRows(0).Cells("id").Value))
        f.padre = Me
        f.Show()
    End Sub

    ''' <summary>
    ''' Shows a warning when dt has no rows. Otherwise dt becomes the shared "Datos" source and the
    ''' slot is prepared, which in turn fires GetReportParameter and then the RenderCompleted
    ''' handler that opens the preview.
    ''' </summary>
    Private Sub imprimir(ByVal dt As DataTable, ByVal reporte As InlineReportSlot)
        If dt.Rows.Count = 0 Then
            MessageBox.Show("No se encontraron datos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            ReportManager1.DataSources("Datos") = dt
            reporte.Prepare()
        End If
    End Sub

    ''' <summary>
    ''' Generates one sale per contract of each selected project that falls between del and al,
    ''' skipping closed projects and contracts that already have a sale. Rows are walked from the
    ''' last selected to the first, and each one is tinted light blue while it is processed. The
    ''' final message counts only sales actually generated.
    ''' </summary>
    Private Sub GenerarVentasSeleccion(ByVal del As DateTime, ByVal al As DateTime)

        ' Keeps the grid's normal selection colour so each row can go back to it once it's done.
        Dim color_fila_guardada As Color = dgvLista.DefaultCellStyle.SelectionBackColor

        Dim color_comentar As Color = Color.LightBlue

        Dim i_contador As Integer = 0
        Me.Cursor = Cursors.WaitCursor
        For i As Integer = dgvLista.SelectedRows.Count - 1 To 0 Step -1
            Dim fila_hoja As DataGridViewRow = dgvLista.SelectedRows(i)

            fila_hoja.DefaultCellStyle.SelectionBackColor = color_comentar
            ' Forces a repaint so the tint shows while the loop is still blocking the UI thread.
            dgvLista.Refresh()

            Dim l_proyecto As New Proyecto(nz_integer(fila_hoja.Cells("id").Value))

            ' Closed projects are reported and left alone, with their colour restored right away.
            If (l_proyecto.cerrado) Then
                MessageBox.Show(String.Format("El proyecto {0} está cerrado. Para hacer modificaciones debe quitarle la fecha fin.", l_proyecto.codigo_y_nombre), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
                fila_hoja.DefaultCellStyle.SelectionBackColor = color_fila_guardada
            Else

                For Each cta As Integer In l_proyecto.contratosEntreFechas(del, al)
                    '# Verificar que no tenga una venta asegurada (en dtl_contrato_venta)
                    Dim vta_id As Integer = Contrato.tieneVentaAsociada(cta)
                    ' A positive id means the contract is already tied to a sale; the user is told
                    ' and the loop moves to the next contract without counting it.
                    If vta_id > 0 Then
                        MessageBox.Show(String.Format("El contrato {0} ya tiene una venta asociada, quite primero la asociación y luego puede generar una nueva.", New Contrato(cta).descripcion),
                                        My.Application.Info.Title & " Proyecto " & l_proyecto.codigo_y_nombre,
                                        MessageBoxButtons.OK,
                                        MessageBoxIcon.Information)
                        Continue For
                    End If

                    Venta.generarParaContrato(cta, l_proyecto.id, l_proyecto.cliente)
                    i_contador += 1
                Next

                fila_hoja.DefaultCellStyle.SelectionBackColor = color_fila_guardada
                dgvLista.Refresh()

            End If
        Next
        Me.Cursor = Cursors.Default
        MessageBox.Show(String.Format("{0} ventas generadas.", i_contador), My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub


    ''' <summary>
    ''' Refilters on every keystroke once the form is ready.
    ''' </summary>
    Private Sub txtBuscar_TextChanged(sender As Object, e As EventArgs) Handles txtBuscar.TextChanged
        If inicializado Then
            filtrar()
        End If
    End Sub

    Private Sub AgregarNuevoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AgregarNuevaToolStripMenuItem.Click
        ' Integer.MinValue asks the editor for a new project; it is registered so its Actualizar
        ' reloads the list.
        Dim f As New EditarProyecto(Integer.MinValue)
        hijos.registrar(f)
        f.Show()
    End Sub

    ''' <summary>
    ''' Switching the view discards the selection, because the old row may not exist in the new
    ''' view.
    ''' </summary>
    Private Sub cbbFiltro_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbFiltro.SelectedIndexChanged
        If inicializado Then
            Me.cargar_lista(False)
            Me.filtrar()
        End If
    End Sub

    Private Sub dgvLista_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLista.CellDoubleClick
        ' A RowIndex of -1 is the header row, which must not open an editor.
        If e.RowIndex <> -1 Then editar()
    End Sub

    ''' <summary>
    ''' Up on the first row hands focus back to the search box with its text selected. Enter edits
    ''' the row, and Delete uses the single or multiple delete path depending on how many rows are
    ''' selected. SuppressKeyPress stops the grid's own handling, such as Enter moving down a row.
    ''' </summary>
    Private Sub dgvLista_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLista.KeyDown
        If dgvLista.SelectedRows.Count = 0 Then Return
        Select Case e.KeyCode
            Case Keys.Up
                If Me.dgvLista.SelectedRows(0).Index = 0 Then
                    e.SuppressKeyPress = True
                    txtBuscar.Focus()
                    txtBuscar.SelectAll()
                    Me.dgvLista.ClearSelection()
                End If
            Case Keys.Enter
                e.SuppressKeyPress = True
                editar()
            Case Keys.Delete
                e.SuppressKeyPress = True
                If dgvLista.SelectedRows.Count = 1 Then
                    eliminar()
                Else
                    eliminar_varios()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Down arrow in the search box selects the first row and moves focus into the grid, the
    ''' reverse of Up on row 0 in dgvLista_KeyDown.
    ''' </summary>
    Private Sub txtBuscar_KeyDown(sender As Object, e As KeyEventArgs) Handles txtBuscar.KeyDown
        If Me.dgvLista.Rows.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Down Then
            Me.dgvLista.Rows(0).Selected = True
            Me.dgvLista.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if wired up elsewhere; Shift+Enter on the form also
    ''' opens the history.
    ''' </summary>
    Private Sub VerHistorialToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ver_historial()
    End Sub

    Private Sub Proyectos_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' And evaluates both operands, which is harmless for these two booleans.
        If e.KeyCode = Keys.Enter And e.Shift Then
            e.Handled = True
            ver_historial()
        End If
    End Sub

    ''' <summary>
    ''' Asks for a date like the other project reports, though the budget query takes only the
    ''' project id.
    ''' </summary>
    Private Sub ImprimirPresupuestoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PresupuestoToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_al = New SeleccionarFecha("Presupuesto de Proyecto")
        If f_al.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        imprimir(Proyecto.imprimir_presupuesto(Me.dgvLista.SelectedRows(0).Cells(0).Value), Me.Presupuesto)
    End Sub

    ''' <summary>
    ''' Same steps as the other single-project reports: require a selection, ask for a cut-off date
    ''' and stop on Cancel. The dialog's Seleccion event sets _al before the query runs, and the
    ''' balance for the first selected project is then printed.
    ''' </summary>
    Private Sub BalanceDetalladoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalanceDetalladoToolStripMenu.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_al = New SeleccionarFecha("Balance Detallado de Proyecto")
        If f_al.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        ' _al here is the date just picked, because f_al is a WithEvents field wired to
        ' obtener_rango_reporte.
        imprimir(Proyecto.balance_detallado(Me.dgvLista.SelectedRows(0).Cells(0).Value, _al), Me.BalanceDetallado)
    End Sub

    ''' <summary>
    ''' Summary balance, following the same date-then-print steps as the detailed one.
    ''' </summary>
    Private Sub BalanceToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalanceToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_al = New SeleccionarFecha("Balance de Proyecto")
        If f_al.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        imprimir(Proyecto.balance(Me.dgvLista.SelectedRows(0).Cells(0).Value, _al), Me.Balance)
    End Sub

    ''' <summary>
    ''' Statement of account for the first selected project at the chosen date.
    ''' </summary>
    Private Sub EstadoDeCuentaToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadoDeCuentaToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_al = New SeleccionarFecha("Estado de Cuenta de Proyecto")
        If f_al.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        imprimir(Proyecto.estado(Me.dgvLista.SelectedRows(0).Cells(0).Value, _al), Me.Estado)
    End Sub

    ''' <summary>
    ''' Labour detail up to the chosen date.
    ''' </summary>
    Private Sub DetalleManoDeObraToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetalleManoDeObraToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_al = New SeleccionarFecha("Detalle de Mano de Obra de Proyecto")
        If f_al.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        imprimir(Proyecto.imprimir_mano_de_obra(Me.dgvLista.SelectedRows(0).Cells(0).Value, _al), Me.ManoDeObra)
    End Sub

    ''' <summary>
    ''' Expense detail up to the chosen date.
    ''' </summary>
    Private Sub DetalleGastosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetalleGastosToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_al = New SeleccionarFecha("Detalle de Gastos de Proyecto")
        If f_al.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        imprimir(Proyecto.imprimir_gastos(Me.dgvLista.SelectedRows(0).Cells(0).Value, _al), Me.Gastos)
    End Sub

    ''' <summary>
    ''' Materials detail up to the chosen date.
    ''' </summary>
    Private Sub DetalleMateriales(sender As Object, e As EventArgs) Handles DetalleMaterialesToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_al = New SeleccionarFecha("Detalle de Materiales de Proyecto")
        If f_al.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        imprimir(Proyecto.imprimir_materiales(Me.dgvLista.SelectedRows(0).Cells(0).Value, _al), Me.Materiales)
    End Sub

    ''' <summary>
    ''' Tax detail up to the chosen date.
    ''' </summary>
    Private Sub DetalleImpuestosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DetalleImpuestosToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_al = New SeleccionarFecha("Detalle de Impuestos de Proyecto")
        If f_al.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        imprimir(Proyecto.imprimir_impuestos(Me.dgvLista.SelectedRows(0).Cells(0).Value, _al), Me.Impuestos)
    End Sub

    ''' <summary>
    ''' Expenses grouped by fund, up to the chosen date.
    ''' </summary>
    Private Sub GastosPorFondoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GastosPorFondoToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_al = New SeleccionarFecha("Detalle de Gastos de Proyecto por Fondo")
        If f_al.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        imprimir(Proyecto.imprimir_gastos_por_fondo(Me.dgvLista.SelectedRows(0).Cells(0).Value, _al), Me.GastosPorFondo)
    End Sub

    ''' <summary>
    ''' Transactions grouped by fund, up to the chosen date.
    ''' </summary>
    Private Sub TransaccionesPorFondoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TransaccionesPorFondoToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        f_al = New SeleccionarFecha("Detalle de Transacciones de Proyecto por Fondo")
        If f_al.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        imprimir(Proyecto.imprimir_transacciones_por_fondo(Me.dgvLista.SelectedRows(0).Cells(0).Value, _al), Me.TransaccionesPorFondo)
    End Sub

    ''' <summary>
    ''' Shared parameter handler for the single-project designer reports. It runs during Prepare, so
    ''' it reads the selected row again at that moment and takes the date from _al.
    ''' </summary>
    Private Sub Balance_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) Handles BalanceDetallado.GetReportParameter, Estado.GetReportParameter, Balance.GetReportParameter, Gastos.GetReportParameter, Impuestos.GetReportParameter, ManoDeObra.GetReportParameter, Materiales.GetReportParameter, GastosPorFondo.GetReportParameter, TransaccionesPorFondo.GetReportParameter
        Dim proyecto As New Proyecto(Me.dgvLista.SelectedRows(0).Cells(0).Value)

        e.Parameters("proyecto").Value = proyecto.nombre_reportes
        e.Parameters("al").Value = _al.ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Opens the budget preview once rendering ends; an InvalidOperationException from building or
    ''' showing the preview is ignored, so no window appears.
    ''' </summary>
    Private Sub Presupuesto_RenderCompleted(sender As Object, e As EventArgs) Handles Presupuesto.RenderCompleted
        Try
            Dim vista As New PreviewReport(Me.Presupuesto)
            AddHandler vista.ReportViewer.Actions("Export").Executing, AddressOf Me.exportar_excel
            vista.Show(Me)
        Catch ex As InvalidOperationException
        End Try

    End Sub

    ''' <summary>
    ''' Fills the budget report from the project's budget figures. DatosPresupuesto is used without
    ''' New, so it is a value type filled in place by cargarDatos.
    ''' </summary>
    Private Sub Presupuesto_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) Handles Presupuesto.GetReportParameter
        Dim proyecto As New Proyecto(Me.dgvLista.SelectedRows(0).Cells(0).Value)
        Dim l_datos As Proyecto.DatosPresupuesto
        l_datos.cargarDatos(proyecto)

        e.Parameters("proyecto").Value = proyecto.nombre_reportes

        ' The project's own budget price wins when it is above zero; otherwise the minimum
        ' computed price is used.
        Dim precio_considerado As Decimal = l_datos.precioMinimo
        If proyecto.precio_presupuesto > 0D Then
            precio_considerado = proyecto.precio_presupuesto
        End If

        e.Parameters("precio").Value = precio_considerado
        e.Parameters("iva").Value = l_datos.montoIVA
        ' Net is the price considered minus the computed VAT: with a price of 1120 and VAT of 120,
        ' neto is 1000.
        e.Parameters("neto").Value = precio_considerado - l_datos.montoIVA
        e.Parameters("fijos").Value = l_datos.fijos
        e.Parameters("porcentaje_fijos").Value = l_datos.porcentajeFijos
        e.Parameters("comision").Value = l_datos.comision
        e.Parameters("porcentaje_comision").Value = l_datos.porcentajeComision
        e.Parameters("isr").Value = l_datos.montoISR
        e.Parameters("porcentaje_isr").Value = l_datos.isr
        e.Parameters("resultado").Value = l_datos.neta
        e.Parameters("margen").Value = l_datos.margen

    End Sub

    ''' <summary>
    ''' Trial balance over all selected projects up to a chosen date. Ids are gathered for the query
    ''' and a "code description" caption for the report. The database function runs, a new report
    ''' slot is built from the "proyectos_balance_saldos" template, and rendering goes to the shared
    ''' preview. Errors are shown and the cursor reset.
    ''' </summary>
    Private Sub BalanceDeSaldosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalanceDeSaldosToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        _proyectos = ""
        Dim l_proyectos As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            l_proyectos.Add(nz_integer(row.Cells("id").Value))
            ' Each entry starts with ", ", so the caption for P1 Casa and P2 Obra is ", P1 Casa,
            ' P2 Obra" until the comma is trimmed.
            _proyectos += ", " & nz_string(row.Cells("codigo").Value) & " " & nz_string(row.Cells("descripcion").Value)
        Next
        ' Trimming only the comma leaves the leading space, giving " P1 Casa, P2 Obra".
        _proyectos = _proyectos.TrimStart(",")
        f_al = New SeleccionarFecha("Balance de Saldos de Proyectos")
        If f_al.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim dt As DataTable
        Try
            ' Ids go in as an array literal built by build_criterio between "array[" and "]"; the
            ' date goes through Utilidades.fix.
            dt = Pg.Query.tabla(String.Format("select * from conta.proyectos_balance_saldos({0}, {1})", build_criterio("array[", l_proyectos, "]"), Utilidades.fix(_al, True, False)), "tabla")

            ' A new slot each run, with its own handlers, so reports for different selections
            ' don't share settings; EEFF_GetReportParameter supplies the caption and dates.
            Dim r As New InlineReportSlot
            AddHandler r.RenderCompleted, AddressOf render
            AddHandler r.GetReportParameter, AddressOf EEFF_GetReportParameter
            Formato.preparar(Me.ReportManager1, r, dt, "proyectos_balance_saldos")
            r.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' General balance of the selected projects. It asks for a date and then for an account level
    ''' from 1 to 4; cancelling either dialog stops the report.
    ''' </summary>
    Private Sub BalanceGeneralToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles BalanceGeneralToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        _proyectos = ""
        Dim l_proyectos As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            l_proyectos.Add(nz_integer(row.Cells("id").Value))
            _proyectos += ", " & nz_string(row.Cells("codigo").Value) & " " & nz_string(row.Cells("descripcion").Value)
        Next
        _proyectos = _proyectos.TrimStart(",")
        f_al = New SeleccionarFecha("Balance General Contable de Proyectos")
        If f_al.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        '### INGRESO DEL NIVEL DE CUENTAS
        f_niveles = New InputBoxNumero("Ingrese el nivel de cuentas para el reporte (1 a 4)", Application.ProductName)
        With f_niveles.txtInput
            .Maximo = 4
            .Minimo = 1
            .Numero = 4
        End With
        ' The level arrives through f_niveles.respuesta and reaches the report only as its "nivel"
        ' parameter; the query below doesn't receive it.
        If DialogResult.OK <> f_niveles.ShowDialog Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim dt As DataTable
        Try
            ' The resource query takes four placeholders in this order: project array, cut-off
            ' date, and the two section titles, both quoted with Utilidades.fix.
            dt = Pg.Query.tabla(String.Format(My.Resources.qry_balance_general_contable_proyectos, build_criterio("array[", l_proyectos, "]"), Utilidades.fix(_al, True, False), Utilidades.fix("ACTIVO", True, False), Utilidades.fix("PASIVO Y PATRIMONIO", True, False)), "tabla")

            Dim r As New InlineReportSlot
            AddHandler r.RenderCompleted, AddressOf render
            AddHandler r.GetReportParameter, AddressOf EEFF_GetReportParameter
            Formato.preparar(Me.ReportManager1, r, dt, "proyectos_balance_general_contable")
            r.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Income statement over a date range, so it uses the range dialog, which sets both _del and
    ''' _al.
    ''' </summary>
    Private Sub EstadoDeResultadosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EstadoDeResultadosToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        _proyectos = ""
        Dim l_proyectos As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            l_proyectos.Add(nz_integer(row.Cells("id").Value))
            _proyectos += ", " & nz_string(row.Cells("codigo").Value) & " " & nz_string(row.Cells("descripcion").Value)
        Next
        _proyectos = _proyectos.TrimStart(",")
        f_rango_eeff = New SeleccionarRango("Estado de Resultados de Proyectos", True)
        If f_rango_eeff.ShowDialog = DialogResult.Cancel Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim dt As DataTable
        Try
            ' -1 fills the resource query's first placeholder, ahead of the project array and the
            ' two dates.
            dt = Pg.Query.tabla(String.Format(My.Resources.qry_estado_resultados_proyectos, -1, build_criterio("array[", l_proyectos, "]"), Utilidades.fix(_del, True, False), Utilidades.fix(_al, True, False)), "tabla")

            Dim r As New InlineReportSlot
            AddHandler r.RenderCompleted, AddressOf render
            AddHandler r.GetReportParameter, AddressOf EEFF_GetReportParameter
            Formato.preparar(Me.ReportManager1, r, dt, "proyectos_estado_resultados")
            r.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' General ledger for the selected projects over a range.
    ''' </summary>
    Private Sub MayorGeneralToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MayorGeneralToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        _proyectos = ""
        Dim l_proyectos As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            l_proyectos.Add(nz_integer(row.Cells("id").Value))
            _proyectos += ", " & nz_string(row.Cells("codigo").Value) & " " & nz_string(row.Cells("descripcion").Value)
        Next
        _proyectos = _proyectos.TrimStart(",")
        f_rango_eeff = New SeleccionarRango("Mayor General de Proyectos", True)
        If f_rango_eeff.ShowDialog = DialogResult.Cancel Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim dt As DataTable
        Try
            dt = Pg.Query.tabla(String.Format("select * from conta.proyectos_mayor_general({0}, {1}, {2})", build_criterio("array[", l_proyectos, "]"), Utilidades.fix(_del, True, False), Utilidades.fix(_al, True, False)), "tabla")

            Dim r As New InlineReportSlot
            AddHandler r.RenderCompleted, AddressOf render
            AddHandler r.GetReportParameter, AddressOf EEFF_GetReportParameter
            Formato.preparar(Me.ReportManager1, r, dt, "proyectos_mayor_general")
            r.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Detailed ledger; unlike the summary ledger it also handles hyperlink clicks, so rows can
    ''' open their source document.
    ''' </summary>
    Private Sub MayorGeneralDetalladoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MayorGeneralDetalladoToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        _proyectos = ""
        Dim l_proyectos As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            l_proyectos.Add(nz_integer(row.Cells("id").Value))
            _proyectos += ", " & nz_string(row.Cells("codigo").Value) & " " & nz_string(row.Cells("descripcion").Value)
        Next
        _proyectos = _proyectos.TrimStart(",")
        f_rango_eeff = New SeleccionarRango("Mayor General Detallado de Proyectos", True)
        If f_rango_eeff.ShowDialog = DialogResult.Cancel Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim dt As DataTable
        Try
            dt = Pg.Query.tabla(String.Format("select * from conta.proyectos_mayor_general_detallado({0}, {1}, {2})", build_criterio("array[", l_proyectos, "]"), Utilidades.fix(_del, True, False), Utilidades.fix(_al, True, False)), "tabla")

            Dim r As New InlineReportSlot
            AddHandler r.RenderCompleted, AddressOf render
            AddHandler r.GetReportParameter, AddressOf EEFF_GetReportParameter
            AddHandler r.HyperlinkClick, AddressOf EEFF_HyperLinkClicked
            Formato.preparar(Me.ReportManager1, r, dt, "proyectos_mayor_general_detallado")
            r.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Journal for the selected projects over a range.
    ''' </summary>
    Private Sub LibroDiarioToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LibroDiarioToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        _proyectos = ""
        Dim l_proyectos As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            l_proyectos.Add(nz_integer(row.Cells("id").Value))
            _proyectos += ", " & nz_string(row.Cells("codigo").Value) & " " & nz_string(row.Cells("descripcion").Value)
        Next
        _proyectos = _proyectos.TrimStart(",")
        f_rango_eeff = New SeleccionarRango("Libro Diario de Proyectos", True)
        If f_rango_eeff.ShowDialog = DialogResult.Cancel Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim dt As DataTable
        Try
            dt = Pg.Query.tabla(String.Format("select * from conta.proyectos_libro_diario({0}, {1}, {2})", build_criterio("array[", l_proyectos, "]"), Utilidades.fix(_del, True, False), Utilidades.fix(_al, True, False)), "tabla")

            Dim r As New InlineReportSlot
            AddHandler r.RenderCompleted, AddressOf render
            AddHandler r.GetReportParameter, AddressOf EEFF_GetReportParameter
            Formato.preparar(Me.ReportManager1, r, dt, "proyectos_libro_diario")
            r.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Summarised journal over a range.
    ''' </summary>
    Private Sub LibroDiarioResumidoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LibroDiarioResumidoToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        _proyectos = ""
        Dim l_proyectos As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            l_proyectos.Add(nz_integer(row.Cells("id").Value))
            _proyectos += ", " & nz_string(row.Cells("codigo").Value) & " " & nz_string(row.Cells("descripcion").Value)
        Next
        _proyectos = _proyectos.TrimStart(",")
        f_rango_eeff = New SeleccionarRango("Libro Diario de Proyectos Resumido", True)
        If f_rango_eeff.ShowDialog = DialogResult.Cancel Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim dt As DataTable
        Try
            dt = Pg.Query.tabla(String.Format("select * from conta.proyectos_libro_diario_resumido({0}, {1}, {2})", build_criterio("array[", l_proyectos, "]"), Utilidades.fix(_del, True, False), Utilidades.fix(_al, True, False)), "tabla")

            Dim r As New InlineReportSlot
            AddHandler r.RenderCompleted, AddressOf render
            AddHandler r.GetReportParameter, AddressOf EEFF_GetReportParameter
            Formato.preparar(Me.ReportManager1, r, dt, "proyectos_libro_diario_resumido")
            r.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Journal summarised by type over a range.
    ''' </summary>
    Private Sub LibroDiarioResumidoPorTipoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LibroDiarioResumidoPorTipoToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        _proyectos = ""
        Dim l_proyectos As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            l_proyectos.Add(nz_integer(row.Cells("id").Value))
            _proyectos += ", " & nz_string(row.Cells("codigo").Value) & " " & nz_string(row.Cells("descripcion").Value)
        Next
        _proyectos = _proyectos.TrimStart(",")
        f_rango_eeff = New SeleccionarRango("Libro Diario de Proyectos Resumido por Tipo", True)
        If f_rango_eeff.ShowDialog = DialogResult.Cancel Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim dt As DataTable
        Try
            dt = Pg.Query.tabla(String.Format("select * from conta.proyectos_libro_diario_resumido_tipo({0}, {1}, {2})", build_criterio("array[", l_proyectos, "]"), Utilidades.fix(_del, True, False), Utilidades.fix(_al, True, False)), "tabla")

            Dim r As New InlineReportSlot
            AddHandler r.RenderCompleted, AddressOf render
            AddHandler r.GetReportParameter, AddressOf EEFF_GetReportParameter
            Formato.preparar(Me.ReportManager1, r, dt, "proyectos_libro_diario_resumido_tipo")
            r.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Detailed journal, which also wires hyperlinks to the source documents.
    ''' </summary>
    Private Sub LibroDiarioDetalladoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LibroDiarioDetalladoToolStripMenuItem.Click
        If dgvLista.SelectedRows.Count = 0 Then
            Exit Sub
        End If
        _proyectos = ""
        Dim l_proyectos As New List(Of Integer)
        For Each row As DataGridViewRow In dgvLista.SelectedRows
            l_proyectos.Add(nz_integer(row.Cells("id").Value))
            _proyectos += ", " & nz_string(row.Cells("codigo").Value) & " " & nz_string(row.Cells("descripcion").Value)
        Next
        _proyectos = _proyectos.TrimStart(",")
        f_rango_eeff = New SeleccionarRango("Libro Diario de Proyectos Detallado", True)
        If f_rango_eeff.ShowDialog = DialogResult.Cancel Then
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        Dim dt As DataTable
        Try
            dt = Pg.Query.tabla(String.Format("select * from conta.proyectos_libro_diario_detallado({0}, {1}, {2})", build_criterio("array[", l_proyectos, "]"), Utilidades.fix(_del, True, False), Utilidades.fix(_al, True, False)), "tabla")

            Dim r As New InlineReportSlot
            AddHandler r.RenderCompleted, AddressOf render
            AddHandler r.GetReportParameter, AddressOf EEFF_GetReportParameter
            AddHandler r.HyperlinkClick, AddressOf EEFF_HyperLinkClicked
            Formato.preparar(Me.ReportManager1, r, dt, "proyectos_libro_diario_detallado")
            r.Prepare()

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Hyperlinks on the detailed accounting reports read "type,id". An empty type or id does
    ''' nothing; purchase invoices and credit notes, issued ISR withholdings and special invoices
    ''' open their editors, and any other type is ignored. Marking the event handled stops the
    ''' viewer from treating the link as a URL.
    ''' </summary>
    Private Sub EEFF_HyperLinkClicked(sender As Object, e As HyperlinkEventArgs)
        e.Handled = True
        '### Cuando se hace click sobre un renglon, abre el documento relacionado para poderlo auditar
        Dim enlace() As String = e.Hyperlink.Split(",")
        If enlace(0) = "" Then Exit Sub
        If enlace(1) = "" Then Exit Sub
        Dim l_tipo As Integer = CInt(enlace(0))
        Dim l_doc_id As Integer = CInt(enlace(1))
        Select Case l_tipo
            Case TiposDocumento.FacturaCompra, TiposDocumento.NotaCreditoCompra
                editar_gasto(l_doc_id)
            Case TiposDocumento.RetencionIsrEmitida
                editar_retencion(l_doc_id)
            Case TiposDocumento.FacturaEspecial
                editar_facturas_especiales(l_doc_id)
        End Select
    End Sub

    ''' <summary>
    ''' Shared parameter source for the accounting reports built at run time. Reports without a
    ''' "del" or "nivel" parameter make those lookups throw NullReferenceException, which is
    ''' swallowed so one handler serves every template.
    ''' </summary>
    Private Sub EEFF_GetReportParameter(sender As Object, e As GetReportParameterEventArgs)
        e.Parameters("proyectos").Value = _proyectos
        e.Parameters("al").Value = _al.ToString("dd/MM/yyyy")
        Try
            e.Parameters("del").Value = _del.ToString("dd/MM/yyyy")
        Catch nre As NullReferenceException
        End Try

        Try
            e.Parameters("nivel").Value = nivel_seleccionado
        Catch nre As NullReferenceException
        End Try
    End Sub

#Region "MENÚ VEHÍCULOS"
    ''' <summary>
    ''' One window per vehicle catalogue; each menu item reopens the existing one while
    ''' se_puede_abrir allows it, otherwise it creates a new window.
    ''' </summary>
    Private f_tipos As TiposVehiculo
    Private f_marcas As MarcasVehiculo
    Private f_lineas As LineasVehiculo
    Private f_vehiculos As Vehiculos

    Private Sub TiposToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TiposToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(Me.f_tipos) Then f_tipos = New TiposVehiculo
        f_tipos.Show()
        f_tipos.Focus()
    End Sub

    Private Sub MarcasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MarcasToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(Me.f_marcas) Then Me.f_marcas = New MarcasVehiculo
        Me.f_marcas.Show()
        Me.f_marcas.Focus()
    End Sub

    Private Sub LineasToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles LineasToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(Me.f_lineas) Then f_lineas = New LineasVehiculo
        Me.f_lineas.Show()
        Me.f_lineas.Focus()
    End Sub

    Private Sub VehiculosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ListaToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(Me.f_vehiculos) Then Me.f_vehiculos = New Vehiculos
        Me.f_vehiculos.Show()
        Me.f_vehiculos.Focus()
    End Sub

    ''' <summary>
    ''' Closing the list also closes the single-instance tool windows it opened.
    ''' </summary>
    Private Sub Proyectos_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        Utilidades.cerrar_si_se_puede(Me.f_lineas)
        Utilidades.cerrar_si_se_puede(Me.f_marcas)
        Utilidades.cerrar_si_se_puede(Me.f_vehiculos)
        Utilidades.cerrar_si_se_puede(Me.f_tipos)
        Utilidades.cerrar_si_se_puede(Me.f_rubros)
        Utilidades.cerrar_si_se_puede(Me.f_importar)
        Utilidades.cerrar_si_se_puede(Me.f_duplicar)
    End Sub

#End Region

    Private f_rubros As RubrosProyectos

    ''' <summary>
    ''' Same reuse rule as the vehicle catalogues.
    ''' </summary>
    Private Sub EditarRubrosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EditarRubrosToolStripMenuItem.Click
        If Not Utilidades.se_puede_abrir(f_rubros) Then
            f_rubros = New RubrosProyectos
        End If
        f_rubros.Show()
        f_rubros.Focus()
    End Sub

    Private WithEvents f_duplicar As DuplicarProyectos
    ''' <summary>
    ''' One duplication window collects projects: the first call creates it with the selection, and
    ''' later calls add the current selection to the open one.
    ''' </summary>
    Private Sub DuplicarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DuplicarToolStripMenuItem.Click
        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub
        If Not Utilidades.se_puede_abrir(f_duplicar) Then
            f_duplicar = New DuplicarProyectos(Me.dgvLista.SelectedRows)
        Else
            f_duplicar.añadirProyectos(Me.dgvLista.SelectedRows)
        End If
        f_duplicar.Show()
        f_duplicar.Focus()
    End Sub

    ''' <summary>
    ''' Writes the status line: count and total contracted over every visible row, then count and
    ''' total over the selected rows when any are selected. With rows of 100, 200 and 300 and the
    ''' first two selected, it shows 3 projects and 600, then 2 selected and 300, in the money
    ''' format. Rows reflect the search filter, so hidden rows aren't counted.
    ''' </summary>
    Private Sub dgvLista_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLista.SelectionChanged
        ToolStripStatusLabel1.Text = ""
        If Me.dgvLista.Rows.Count = 0 Then Exit Sub
        Dim str As String = ""

        '#Total General de filas en el grid
        Dim cot As Integer = Me.dgvLista.Rows.Count
        If cot = 1 Then
            str = "1 proyecto "
        Else
            str = String.Format("{0} proyectos ", cot)
        End If

        '# Total General
        Dim l_total_contratado As Decimal = 0D
        For Each l_fila As DataGridViewRow In Me.dgvLista.Rows
            l_total_contratado += nz_decimal(l_fila.Cells("contratado").Value)
        Next
        str += l_total_contratado.ToString(Constantes.FMoneda)

        If Me.dgvLista.SelectedRows.Count > 0 Then
            '# Calculando total de filas seleccionadas
            Dim l_total_seleccionado_contratado As Decimal = 0D

            For Each l_fila As DataGridViewRow In Me.dgvLista.SelectedRows
                l_total_seleccionado_contratado += nz_decimal(l_fila.Cells("contratado").Value)
            Next

            If Me.dgvLista.SelectedRows.Count = 1 Then
                str += " - 1 seleccionado"
            Else
                str += String.Format(" - {0} seleccionados", Me.dgvLista.SelectedRows.Count)
            End If
            str += " " & l_total_seleccionado_contratado.ToString(Constantes.FMoneda)
        End If
        ToolStripStatusLabel1.Text = str
    End Sub

    ''' <summary>
    ''' Opens the range dialog modelessly; generation happens in rangoGenerarVentas when a range is
    ''' picked, using whatever rows are selected at that moment.
    ''' </summary>
    Private Sub GenerarVentasDesdeContratosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenerarVentasDesdeContratosToolStripMenuItem.Click
        If Me.dgvLista.SelectedRows.Count = 0 Then Exit Sub

        f_rango = New SeleccionarRango("Seleccione el rango de fechas de los contratos", False)
        f_rango.Show()
    End Sub

    ''' <summary>
    ''' Runs when a registered project editor saves. It reloads keeping the previous selection, then
    ''' also selects the row with the saved id and makes it current. Equals compares boxed values,
    ''' so id must box to the same type as the cell value to match.
    ''' </summary>
    Private Sub actualizar_hijo(id As Object) Handles hijos.Actualizar
        cargar_lista(True)
        Me.filtrar()

        For Each row As DataGridViewRow In dgvLista.Rows
            If row.Cells(0).Value.Equals(id) Then
                row.Selected = True
                dgvLista.CurrentCell = row.Cells(1)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces the viewer's export: it marks the action handled and exports the "Datos" source
    ''' under a fixed title.
    ''' </summary>
    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(Me.ReportManager1.DataSources("Datos"), "Balance Proyecto")
    End Sub

    Private Sub obtener_rango_reporte(ByVal al As Date) Handles f_al.Seleccion
        _al = al
    End Sub

    ''' <summary>
    ''' Set before the accounting report handlers continue past ShowDialog, so their queries use the
    ''' new range.
    ''' </summary>
    Private Sub rangoEEFF(ByVal del As Date, al As Date) Handles f_rango_eeff.Seleccion
        _del = del
        _al = al
    End Sub

    ''' <summary>
    ''' Closes the modeless range dialog first, then generates the sales; the range is stored only
    ''' afterwards.
    ''' </summary>
    Private Sub rangoGenerarVentas(del As Date, al As Date) Handles f_rango.Seleccion
        Utilidades.cerrar_si_se_puede(f_rango)
        GenerarVentasSeleccion(del, al)
        _del = del
        _al = al
    End Sub

    Private Sub seleccion_nivel(nivel As Integer) Handles f_niveles.respuesta
        nivel_seleccionado = nivel
    End Sub

    ''' <summary>
    ''' Detailed balance hyperlinks read "kind,id". The kind is a word for contracts, warehouse
    ''' outputs and worksheets, otherwise a numeric document type; a kind that is neither a listed
    ''' word nor a number makes CInt throw.
    ''' </summary>
    Private Sub Reportes_HyperLinkClicked(sender As Object, e As HyperlinkEventArgs) Handles BalanceDetallado.HyperlinkClick
        e.Handled = True
        Dim enlace() As String = e.Hyperlink.Split(",")
        Dim l_tipo As String = enlace(0)
        Dim l_doc_id As Integer = CInt(enlace(1))
        Select Case l_tipo
            Case "Contrato"
                editar_contratos(l_doc_id)
            Case "SalidaBodega"
                editar_salida_bodega(l_doc_id)
            Case "HojaTrabajo"
                editar_hoja(l_doc_id)
            Case Else
                Select Case CInt(l_tipo)
                    Case TiposDocumento.FacturaCompra, TiposDocumento.NotaCreditoCompra
                        editar_gasto(l_doc_id)
                    Case TiposDocumento.RetencionIsrEmitida
                        editar_retencion(l_doc_id)
                    Case TiposDocumento.FacturaEspecial
                        editar_facturas_especiales(l_doc_id)
                    Case TiposDocumento.BoletaSueldo
                        editar_boleta_sueldo(l_doc_id)
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' The contract editor is keyed and built from a project id, so a "Contrato" link carries the
    ''' project id, not a contract id.
    ''' </summary>
    Private Sub editar_contratos(id As Integer)
        Me.Cursor = Cursors.WaitCursor
        Dim f As EditarContratos
        f = hijos_contratos.referencia(id)
        If Not Utilidades.se_puede_abrir(f) Then
            Dim proyecto As New Proyecto(id)
            f = New EditarContratos(proyecto)
            hijos_contratos.registrar(f)
        End If
        f.Show()
        f.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Budget line editor per project, reused from its registry; its saves reload the list through
    ''' actualizado.
    ''' </summary>
    Private Sub editar_presupuesto(id As Integer)
        Me.Cursor = Cursors.WaitCursor
        Dim f As EditarLineasPresupuestoProyecto
        f = hijos_presupuesto.referencia(id)
        If Not Utilidades.se_puede_abrir(f) Then
            f = New EditarLineasPresupuestoProyecto(New Proyecto(id))
            hijos_presupuesto.registrar(f)
        End If
        f.Show()
        f.Focus()
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The task permission is checked before anything opens; without it the user is told and
    ''' nothing changes.
    ''' </summary>
    Private Sub editar_salida_bodega(id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.SalidasBodega) Then
            MessageBox.Show("No tiene permitido el acceso a editar salidas de bodega.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim f As EditarSalidaBodega
        f = hijos_salidas.referencia(id)
        If Not Utilidades.se_puede_abrir(f) Then
            f = New EditarSalidaBodega(id)
            hijos_salidas.registrar(f)
        End If
        f.Show()
        f.Focus()
    End Sub

    ''' <summary>
    ''' Same pattern for expenses: permission check, reuse of an open editor by id, otherwise a new
    ''' registered editor.
    ''' </summary>
    Private Sub editar_gasto(id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.Gastos) Then
            MessageBox.Show("No tiene permitido el acceso a editar gastos.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim f As EditarGasto
        f = hijos_gastos.referencia(id)
        If Not Utilidades.se_puede_abrir(f) Then
            f = New EditarGasto(id)
            hijos_gastos.registrar(f)
        End If
        f.Show()
        f.Focus()
    End Sub

    ''' <summary>
    ''' Issued ISR withholdings follow the same permission and reuse steps.
    ''' </summary>
    Private Sub editar_retencion(id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.RetencionesEmitidas) Then
            MessageBox.Show("No tiene permitido el acceso a editar retenciones emitidas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim f As EditarRetencionIsrEmitida
        f = hijos_retenciones.referencia(id)
        If Not Utilidades.se_puede_abrir(f) Then
            f = New EditarRetencionIsrEmitida(id)
            hijos_retenciones.registrar(f)
        End If
        f.Show()
        f.Focus()
    End Sub

    ''' <summary>
    ''' Payroll slips, reachable only from the detailed balance links.
    ''' </summary>
    Private Sub editar_boleta_sueldo(id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos) Then
            MessageBox.Show("No tiene permitido el acceso a editar boletas de sueldo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim f As EditarBoletaSueldo
        f = hijos_boletas.referencia(id)
        If Not Utilidades.se_puede_abrir(f) Then
            f = New EditarBoletaSueldo(id)
            hijos_boletas.registrar(f)
        End If
        f.Show()
        f.Focus()
    End Sub

    ''' <summary>
    ''' Special invoices, opened from both kinds of report hyperlink.
    ''' </summary>
    Private Sub editar_facturas_especiales(id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.FacturasEspeciales) Then
            MessageBox.Show("No tiene permitido el acceso a editar facturas especiales.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim f As EditarFacturaEspecial
        f = hijos_facturas_especiales.referencia(id)
        If Not Utilidades.se_puede_abrir(f) Then
            f = New EditarFacturaEspecial(id)
            hijos_facturas_especiales.registrar(f)
        End If
        f.Show()
        f.Focus()
    End Sub

    ''' <summary>
    ''' Worksheets, opened from the detailed balance links.
    ''' </summary>
    Private Sub editar_hoja(id As Integer)
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.HojasTrabajo) Then
            MessageBox.Show("No tiene permitido el acceso a editar hojas de trabajo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        Dim f As EditarHojaTrabajo
        f = hijos_hojas.referencia(id)
        If Not Utilidades.se_puede_abrir(f) Then
            f = New EditarHojaTrabajo(id)
            hijos_hojas.registrar(f)
        End If
        f.Show()
        f.Focus()
    End Sub

    ''' <summary>
    ''' Opens or refocuses one contract window per selected project.
    ''' </summary>
    Private Sub VerContratosToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerContratosToolStripMenuItem.Click
        For Each selection As DataGridViewRow In dgvLista.SelectedRows
            editar_contratos(nz_integer(selection.Cells("id").Value))
        Next
    End Sub

    Private Sub VerPresupuestoToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles VerPresupuestoToolStripMenuItem.Click
        For Each selection As DataGridViewRow In dgvLista.SelectedRows
            editar_presupuesto(nz_integer(selection.Cells("id").Value))
        Next
    End Sub

    ''' <summary>
    ''' Reloads keeping the selection when contracts, budget lines or a duplication change project
    ''' data.
    ''' </summary>
    Private Sub actualizado(ByVal id As Object) Handles hijos_contratos.Actualizar, hijos_presupuesto.Actualizar, f_duplicar.Actualizado
        cargar_lista(True)
    End Sub

    ''' <summary>
    ''' Reloads without keeping the selection, selects exactly the rows whose ids are in ids, then
    ''' scrolls to the first of them. Where the search or the list view hides them all, nothing is
    ''' selected or scrolled to.
    ''' </summary>
    Private Sub actualizado(ids As List(Of Integer)) Handles f_duplicar.Actualizado
        cargar_lista(False)
        For Each row As DataGridViewRow In dgvLista.Rows
            row.Selected = ids.Contains(nz_integer(row.Cells("id").Value))
        Next
        If dgvLista.SelectedRows.Count > 0 Then Me.dgvLista.FirstDisplayedScrollingRowIndex = Me.dgvLista.SelectedRows(0).Index
    End Sub

    ''' <summary>
    ''' Exports the selected projects to a file picked by the user; an empty name means the dialog
    ''' was cancelled. File access errors get their own message, and Finally restores the cursor on
    ''' every path.
    ''' </summary>
    Private Sub ExportarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExportarAArchivoQ3ToolStripMenuItem.Click
        Try
            Dim nombreArchivo As String = Dialogos.get_exportar("Exportar...")
            If String.IsNullOrEmpty(nombreArchivo) Then Exit Sub
            Dim l_exportar As New ExportarSqlite(nombreArchivo)
            Me.Cursor = Cursors.WaitCursor
            l_exportar.proyectos(Me.dgvLista.SelectedRows)
            MessageBox.Show("Exportado con éxito.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As System.IO.IOException
            MessageBox.Show("No se pudo accesar el archivo." & vbCrLf & ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Imports into the first selected project. An open import window is pointed at the new
    ''' destination instead of opening a second one.
    ''' </summary>
    Private Sub ImportarDeArchivoQ3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ImportarDeArchivoQ3ToolStripMenuItem.Click

        If dgvLista.SelectedRows.Count = 0 Then
            MessageBox.Show("Seleccione el proyecto de destino para importar los datos.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim l_proyecto_destino As New Proyecto(Me.dgvLista.SelectedRows(0).Cells("id").Value)

        If Not Utilidades.se_puede_abrir(Me.f_importar) Then
            Me.f_importar = New ImportarProyectos(l_proyecto_destino)
        Else
            Me.f_importar.actualizarDestino(l_proyecto_destino)
        End If
        Me.f_importar.Show()
    End Sub

    ''' <summary>
    ''' After the cut-off date is edited, an empty value falls back to month end and the list
    ''' reloads keeping the selection, since the date-dependent views depend on it.
    ''' </summary>
    Private Sub txtAl_Validated(sender As Object, e As EventArgs) Handles txtAl.Validated
        If (txtAl.Fecha = Nothing) Then Me.txtAl.Fecha = Utilidades.ultimo_dia_mes(Date.Today.Month, Date.Today.Year)
        Me.cargar_lista(True)
        Me.filtrar()
    End Sub
End Class
End Namespace
